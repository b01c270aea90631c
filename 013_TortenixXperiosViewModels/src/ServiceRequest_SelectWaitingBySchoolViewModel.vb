' Wraps one ServiceRequest_SelectWaitingBySchoolModel row as a bindable list item held by a
' ServiceRequest_SelectWaitingBySchoolViewModelCollection. Each model field gets a value property
' plus companion _Label, _Visible and _ToolTip properties, and some fields also get _IsChecked and
' _Formatted companions. Reads go straight to ItemModel, except that fixed literals are returned
' when Bootstrapper.IsDesignMode is True. Each data-field setter runs the same sequence: capture
' the old value, update through ChangePropertyValue, raise notifications only if that call reports
' a change, then mark the model, the attached parent collection and this item as modified and pass
' the old value to PropertyModified. The constructor must link the parent collection before it
' attaches the item, because the typed ParentCollection and every attached setter depend on that
' link.
Imports System
Imports Zendevio.ViewModels
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Every property below relies on inherited members that come through ListItemBaseViewModel:
''' ParentListCollection, ItemModelBase, Modified, Attached, ViewMode, ChangePropertyValue,
''' RaisePropertyChanged, PropertyModified and the User* lookup hooks.
''' </summary>
Public Class ServiceRequest_SelectWaitingBySchoolViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of the inherited ParentListCollection. CType yields Nothing when no collection
    ''' was assigned, which happens in design mode because the constructor skips the assignment
    ''' there. It throws InvalidCastException if the base holds a collection of another type.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As ServiceRequest_SelectWaitingBySchoolViewModelCollection
        Get
            ' The setters below read this only after checking Attached, and the two
            ' parent-view-model properties at the end check it for Nothing, so a detached or
            ' design-time item never dereferences a missing collection through those paths.
            Return CType(ParentListCollection, ServiceRequest_SelectWaitingBySchoolViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Typed access to the inherited ItemModelBase. The setter writes into the base field, so
    ''' ItemModel and ItemModelBase always name the same object and no separate copy has to be kept
    ''' in sync.
    ''' </summary>
    Public Overloads Property ItemModel As ServiceRequest_SelectWaitingBySchoolModel
        Get
            ' Every getter and setter in this class checks this result for Nothing. A view model
            ' without a model therefore reads as type defaults and silently drops writes instead
            ' of throwing.
            Return CType(MyBase.ItemModelBase, ServiceRequest_SelectWaitingBySchoolModel)
        End Get
        Set(ByVal value As ServiceRequest_SelectWaitingBySchoolModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable GUID field. The attribute records the table and column strings for the tooling
    ''' that reads it, and both accessors work directly on ItemModel.AcademicYear with no local
    ''' cache.
    ''' </summary>
    <VSEditor("tblServiceRequest", "AcademicYear")>
    Public Property AcademicYear As System.Guid
        Get
            ' In design mode a fixed GUID parsed from a literal is returned, so a designer surface
            ' can render the field without any model being loaded.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' When ItemModel is Nothing, control reaches End Get without a Return. Visual
                ' Basic then returns the default value of System.Guid instead of raising an error.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AcademicYear
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' Without a model the assignment is dropped entirely: no notification is raised and
            ' none of the modified flags are set.
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs because PropertyModified
                ' needs the pre-change GUID. Reading it afterwards would report the new value as
                ' the old one.
                Dim oldValue As System.Guid = ItemModel.AcademicYear
                ' Only AcademicYear itself is notified here, because its visibility rule under
                ' Conditional does not depend on the value.
                If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") = True Then
                    RaisePropertyChanged("AcademicYear")
                End If
                ' These marking steps sit outside the change check. Assigning the GUID the field
                ' already holds still flags the model, the collection and this item as modified.
                ItemModel.MarkAsModified()
                ' The collection's Modified flag is touched only when this item was constructed
                ' attached. A detached item keeps its own flags but leaves the collection
                ' untouched.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' The base class receives the field name, the captured old GUID and True, so it
                ' can track the edit per field.
                MyBase.PropertyModified(Of System.Guid)("AcademicYear", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup is two-staged. UserGetLabelDsc gets the first chance and fills sDsc when it
    ''' returns True. Only on False does XperiosLanguage supply the text for key AcademicYear, with
    ''' "Academic Year" as the default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("AcademicYear", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Visibility is driven by UserCodeCheckVisibility for this field's key: Invisible hides it,
    ''' Visible shows it, and Conditional defers to ViewMode.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Under Conditional this field shows in every ViewMode, so Conditional and
                    ' Visible give the same result for AcademicYear.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes only from UserDefinedToolTip under key AcademicYear. Unlike some fields
    ''' further down, no language-resource fallback is consulted.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("AcademicYear")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable GUID field mapped to the Activity column. It follows the same read and write
    ''' path as AcademicYear, with no design-time or model-less special cases beyond the shared
    ''' ones.
    ''' </summary>
    <VSEditor("tblActivity", "Activity")>
    Public Property Activity As System.Guid
        Get
            ' Design mode short-circuits to a fixed GUID literal, so the model is never touched
            ' while designing.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With no model, control falls through to End Get and the Guid default is
                ' returned.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Activity
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' The guard means an Activity assignment made before ItemModel is set is lost and is
            ' not replayed later.
            If ItemModel IsNot Nothing Then
                ' The pre-change GUID is captured here so that PropertyModified reports the value
                ' the field had before this assignment.
                Dim oldValue As System.Guid = ItemModel.Activity
                ' Activity has no dependent _Visible or _Formatted member that reacts to the
                ' value, so a single notification is enough.
                If ChangePropertyValue(ItemModel.Activity, value, "Activity") = True Then
                    RaisePropertyChanged("Activity")
                End If
                ' The model is flagged dirty even when ChangePropertyValue reports no change, so
                ' re-assigning the same Activity still counts as an edit.
                ItemModel.MarkAsModified()
                ' Propagating the dirty state to the collection lets a container see that one of
                ' its rows was edited without scanning every item.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' The old GUID recorded here is the one captured before the update, not the
                ' current model value.
                MyBase.PropertyModified(Of System.Guid)("Activity", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key Activity falls back to the text "Activity" when the user hook declines.
    ''' ActivityDsc_Label uses the same default text, so the two labels read alike unless a language
    ''' entry or hook tells them apart.
    ''' </summary>
    Public ReadOnly Property Activity_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Activity", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("Activity", "Activity")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Mirrors the AcademicYear rule: the three enum states decide, and Conditional never hides
    ''' this field.
    ''' </summary>
    Public ReadOnly Property Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' No ViewMode case is listed, so every mode reaches Case Else and shows the
                    ' field.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is taken solely from the user-defined source for key Activity.
    ''' </summary>
    Public ReadOnly Property Activity_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("Activity")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' String field limited to 100 by the attribute's MaxLength. The setter does not trim or reject
    ''' longer text, so any limit depends on whatever reads the attribute.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc As String
        Get
            ' Design mode returns a literal that carries the property name, so a designer shows
            ' readable text in this slot.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ActivityDsc Value)"
            Else
                ' Without a model the getter returns Nothing, which the View-mode visibility check
                ' below treats as empty.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityDsc
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored outright: the model keeps its text and nothing is
            ' flagged. To clear the field, assign an empty string instead.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The old text is captured before the update so PropertyModified can report
                    ' what the description read before this assignment.
                    Dim oldValue As String = ItemModel.ActivityDsc
                    If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") = True Then
                        ' ActivityDsc_Visible is renotified as well because in View mode it
                        ' depends on whether the text is empty, so a screen can hide or show the
                        ' field as soon as it changes.
                        RaisePropertyChanged("ActivityDsc")
                        RaisePropertyChanged("ActivityDsc_Visible")
                    End If
                    ' As with the other setters, the dirty marking follows every non-Nothing
                    ' assignment, including one that repeats the current text.
                    ItemModel.MarkAsModified()
                    ' The collection is marked only for attached items, because ParentCollection
                    ' is reached solely through this check in the setter.
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    ' The generic argument is String, matching the old value captured above.
                    MyBase.PropertyModified(Of String)("ActivityDsc", oldValue, True)

                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ActivityDsc falls back to "Activity", the same default used by Activity_Label.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ActivityDsc", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Unlike the GUID fields above, this field can be hidden by its content under the Conditional
    ''' setting.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        ' In View mode an empty description hides the field. The Visual Basic =
                        ' operator treats a Nothing string as equal to "", so a missing
                        ' description hides it too. For example, "Swimming" in View mode returns
                        ' True.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            If ActivityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Any ViewMode other than View keeps the field visible whatever its
                        ' content.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Enum values outside the three named states hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes only from UserDefinedToolTip for key ActivityDsc.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ActivityDsc")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Nullable GUID, so unlike Activity this field can legitimately hold no group. The setter
    ''' accepts Nothing and stores it in the model.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroup")>
    Public Property ActivityGroup As System.Guid?
        Get
            ' Design mode returns a fixed GUID literal, so the design surface always sees a value
            ' and the checkbox companion reads as checked.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' When the model's group is Nothing, the inner Return is skipped and the
                    ' getter ends with Nothing, the default for Guid?.
                    If ItemModel.ActivityGroup IsNot Nothing Then
                        Return ItemModel.ActivityGroup
                    End If
                End If
            End If
        End Get
        Set(value As System.Guid?)
            ' Nothing is a valid input here, because no value guard wraps this setter as it does
            ' for the strings.
            If ItemModel IsNot Nothing Then
                ' The captured old value may itself be Nothing. PropertyModified receives it
                ' unchanged.
                Dim oldValue As System.Guid? = ItemModel.ActivityGroup
                If ChangePropertyValue(ItemModel.ActivityGroup, value, "ActivityGroup") = True Then
                    ' ActivityGroup_Visible depends on the group being Nothing in View mode, so it
                    ' is renotified whenever the group changes.
                    RaisePropertyChanged("ActivityGroup")
                    RaisePropertyChanged("ActivityGroup_Visible")
                End If
                ' The dirty marking runs even when the assignment repeats the current group or
                ' Nothing.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Recorded with the nullable type argument, so a transition from Nothing to a GUID
                ' is captured faithfully.
                MyBase.PropertyModified(Of System.Guid?)("ActivityGroup", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ActivityGroup, default text "Activity Group". ActivityGroupDsc_Label uses the same
    ''' default text.
    ''' </summary>
    Public ReadOnly Property ActivityGroup_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ActivityGroup", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Checkbox companion for the nullable group: it reads True exactly when ActivityGroup holds a
    ''' GUID.
    ''' </summary>
    Public Property ActivityGroup_IsChecked As Boolean
        Get
            Return ActivityGroup IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The checked state is captured before any assignment so PropertyModified can log the
            ' before and after of the checkbox itself.
            Dim bOldValue As Boolean = ActivityGroup IsNot Nothing
            If value = False Then
                ActivityGroup = Nothing
            Else
                ActivityGroup = Nothing
            End If
            ' Both companions are renotified after the assignment because each derives from
            ' whether ActivityGroup is Nothing. The ActivityGroup setter notifies _Visible only
            ' when the value actually changed.
            RaisePropertyChanged("ActivityGroup_IsChecked")
            RaisePropertyChanged("ActivityGroup_Visible")
            ' The checkbox edit is recorded under its own name, separate from the ActivityGroup
            ' entry written by the value setter.
            MyBase.PropertyModified(Of Boolean)("ActivityGroup_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Under Conditional, View mode hides the field when no group is set, and every other mode
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property ActivityGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityGroup")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' The Is Nothing test works directly on the nullable. For example, a
                            ' set group in View mode returns True and an empty one returns False.
                            If ActivityGroup Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Unrecognised visibility states hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is supplied only by UserDefinedToolTip for key ActivityGroup.
    ''' </summary>
    Public ReadOnly Property ActivityGroup_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ActivityGroup")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Group description string with an attribute MaxLength of 30. The length is not checked in the
    ''' setter, so a 40-character value would still reach the model.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public Property ActivityGroupDsc As String
        Get
            ' Design mode returns a literal naming the property instead of reading the model.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ActivityGroupDsc Value)"
            Else
                ' Without a model the getter yields Nothing, which reads as empty in the View-mode
                ' visibility test.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityGroupDsc
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing leaves the stored description as it was and raises no
            ' notification.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The old description is captured first so the change log shows the previous
                    ' text.
                    Dim oldValue As String = ItemModel.ActivityGroupDsc
                    If ChangePropertyValue(ItemModel.ActivityGroupDsc, value, "ActivityGroupDsc") = True Then
                        ' The visibility companion is raised together with the value because an
                        ' empty description hides the field in View mode.
                        RaisePropertyChanged("ActivityGroupDsc")
                        RaisePropertyChanged("ActivityGroupDsc_Visible")
                    End If
                    ' A non-Nothing assignment always dirties the model, the attached collection
                    ' and this item, even when the text is unchanged.
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    ' The old text goes to the base class for per-field tracking.
                    MyBase.PropertyModified(Of String)("ActivityGroupDsc", oldValue, True)

                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ActivityGroupDsc falls back to "Activity Group", the same default text as
    ''' ActivityGroup_Label.
    ''' </summary>
    Public ReadOnly Property ActivityGroupDsc_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ActivityGroupDsc", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Content-sensitive visibility: the Conditional state consults both ViewMode and whether the
    ''' description is blank.
    ''' </summary>
    Public ReadOnly Property ActivityGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityGroupDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode both "" and Nothing count as blank under the Visual
                            ' Basic = operator, so a group without a description stays hidden.
                            If ActivityGroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside View mode the field is always shown.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is taken only from the user-defined source for key ActivityGroupDsc.
    ''' </summary>
    Public ReadOnly Property ActivityGroupDsc_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ActivityGroupDsc")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable rate GUID mapped to the ActivityRate column. It is distinct from the nullable
    ''' ActivityRate1 to ActivityRate4 fields further down.
    ''' </summary>
    <VSEditor("tblServiceRequest", "ActivityRate")>
    Public Property ActivityRate As System.Guid
        Get
            ' Design mode returns a fixed GUID parsed from a literal.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With no model loaded, the getter ends without a Return and yields the Guid
                ' default.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityRate
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' The write is skipped completely when no model is attached to this view model.
            If ItemModel IsNot Nothing Then
                ' The previous rate GUID is kept for the PropertyModified call below.
                Dim oldValue As System.Guid = ItemModel.ActivityRate
                ' Only the value notification is raised, because this field's visibility does not
                ' depend on its content.
                If ChangePropertyValue(ItemModel.ActivityRate, value, "ActivityRate") = True Then
                    RaisePropertyChanged("ActivityRate")
                End If
                ' The dirty flags are set on every assignment that reaches this point, changed or
                ' not.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Reports the previous GUID with the non-nullable type argument.
                MyBase.PropertyModified(Of System.Guid)("ActivityRate", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ActivityRate with default text "Activity Rate".
    ''' </summary>
    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ActivityRate", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' The three visibility states decide, and Conditional always shows this field.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' An empty case list under ViewMode means every mode lands in Case Else and
                    ' the field shows.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is looked up only via UserDefinedToolTip for key ActivityRate.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ActivityRate")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' First of four nullable rate GUIDs, ActivityRate1 to ActivityRate4, which share identical
    ''' logic apart from their field names.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate1")>
    Public Property ActivityRate1 As System.Guid?
        Get
            ' Design mode always returns a GUID, so ActivityRate1_IsChecked reads as True in the
            ' designer.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' A Nothing rate skips the Return and the getter yields Nothing for Guid?.
                    If ItemModel.ActivityRate1 IsNot Nothing Then
                        Return ItemModel.ActivityRate1
                    End If
                End If
            End If
        End Get
        Set(value As System.Guid?)
            ' Accepts Nothing, which clears the rate in the model.
            If ItemModel IsNot Nothing Then
                ' The prior rate, possibly Nothing, is captured for the change log.
                Dim oldValue As System.Guid? = ItemModel.ActivityRate1
                If ChangePropertyValue(ItemModel.ActivityRate1, value, "ActivityRate1") = True Then
                    ' ActivityRate1_Visible tracks whether the rate is Nothing in View mode, so it
                    ' is notified together with the value.
                    RaisePropertyChanged("ActivityRate1")
                    RaisePropertyChanged("ActivityRate1_Visible")
                End If
                ' The dirty marking is unconditional once a model exists.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' The nullable type argument lets PropertyModified record a Nothing old value.
                MyBase.PropertyModified(Of System.Guid?)("ActivityRate1", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ActivityRate1, default text "Activity Rate 1".
    ''' </summary>
    Public ReadOnly Property ActivityRate1_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ActivityRate1", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ActivityRate1", "Activity Rate 1")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Checkbox view of ActivityRate1: True exactly while a GUID is stored.
    ''' </summary>
    Public Property ActivityRate1_IsChecked As Boolean
        Get
            Return ActivityRate1 IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The previous checked state is computed from the current rate before the branches
            ' below run.
            Dim bOldValue As Boolean = ActivityRate1 IsNot Nothing
            If value = False Then
                ActivityRate1 = Nothing
            Else
                ActivityRate1 = Nothing
            End If
            ' IsChecked and Visible are renotified unconditionally here, because both are
            ' functions of ActivityRate1 being Nothing.
            RaisePropertyChanged("ActivityRate1_IsChecked")
            RaisePropertyChanged("ActivityRate1_Visible")
            ' The checkbox transition is logged under its own property name.
            MyBase.PropertyModified(Of Boolean)("ActivityRate1_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Under Conditional, View mode hides an unset rate and the other modes always show it.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' A stored GUID in View mode gives True, and Nothing gives False.
                            If ActivityRate1 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    ' Unknown visibility states hide the field.
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is sourced only from UserDefinedToolTip for key ActivityRate1.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ActivityRate1")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Description text for the first rate, with an attribute MaxLength of 500 that the setter does
    ''' not enforce.
    ''' </summary>
    <VSEditor("", "ActivityRate1Dsc", MaxLength:=500)>
    Public Property ActivityRate1Dsc As String
        Get
            ' Design mode returns a literal naming the property.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ActivityRate1Dsc Value)"
            Else
                ' With no model the getter yields Nothing, which is treated as empty by the
                ' visibility rule.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityRate1Dsc
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing assignments are discarded, so the stored description can only be replaced by
            ' a real string.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The previous description is captured before ChangePropertyValue runs.
                    Dim oldValue As String = ItemModel.ActivityRate1Dsc
                    If ChangePropertyValue(ItemModel.ActivityRate1Dsc, value, "ActivityRate1Dsc") = True Then
                        ' Visibility depends on the text being empty, so its notification
                        ' accompanies the value's.
                        RaisePropertyChanged("ActivityRate1Dsc")
                        RaisePropertyChanged("ActivityRate1Dsc_Visible")
                    End If
                    ' Any non-Nothing assignment dirties the row, including one that repeats the
                    ' same text.
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    ' The old description is reported with the String type argument.
                    MyBase.PropertyModified(Of String)("ActivityRate1Dsc", oldValue, True)

                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ActivityRate1Dsc, falling back to the default text passed as the second argument.
    ''' </summary>
    Public ReadOnly Property ActivityRate1Dsc_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ActivityRate1Dsc", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ActivityRate1Dsc", "Activity Rate ")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Content-aware visibility for the rate description.
    ''' </summary>
    Public ReadOnly Property ActivityRate1Dsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1Dsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a blank or Nothing description hides the field. For
                            ' example, "Weekly" returns True.
                            If ActivityRate1Dsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Non-View modes always show the field so it can be filled in.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes only from the user-defined source for key ActivityRate1Dsc.
    ''' </summary>
    Public ReadOnly Property ActivityRate1Dsc_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ActivityRate1Dsc")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Second nullable rate GUID. It behaves exactly like ActivityRate1 but stores into
    ''' ItemModel.ActivityRate2.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate2")>
    Public Property ActivityRate2 As System.Guid?
        Get
            ' Design mode returns a fixed GUID literal, so the checkbox companion appears checked.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Nothing in the model makes the getter return Nothing.
                    If ItemModel.ActivityRate2 IsNot Nothing Then
                        Return ItemModel.ActivityRate2
                    End If
                End If
            End If
        End Get
        Set(value As System.Guid?)
            ' Model-less writes are ignored.
            If ItemModel IsNot Nothing Then
                ' The old rate, which may be Nothing, is preserved for PropertyModified.
                Dim oldValue As System.Guid? = ItemModel.ActivityRate2
                If ChangePropertyValue(ItemModel.ActivityRate2, value, "ActivityRate2") = True Then
                    ' Value and visibility are notified together because visibility in View mode
                    ' depends on the rate being set.
                    RaisePropertyChanged("ActivityRate2")
                    RaisePropertyChanged("ActivityRate2_Visible")
                End If
                ' Marks the row dirty whether or not the rate actually changed.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logged with the nullable GUID type argument.
                MyBase.PropertyModified(Of System.Guid?)("ActivityRate2", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ActivityRate2, default text "Activity Rate 2".
    ''' </summary>
    Public ReadOnly Property ActivityRate2_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ActivityRate2", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ActivityRate2", "Activity Rate 2")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' True while ActivityRate2 holds a GUID.
    ''' </summary>
    Public Property ActivityRate2_IsChecked As Boolean
        Get
            Return ActivityRate2 IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The checked state before the assignment is taken from the current rate.
            Dim bOldValue As Boolean = ActivityRate2 IsNot Nothing
            If value = False Then
                ActivityRate2 = Nothing
            Else
                ActivityRate2 = Nothing
            End If
            ' Renotifies both derived properties after the rate has been assigned.
            RaisePropertyChanged("ActivityRate2_IsChecked")
            RaisePropertyChanged("ActivityRate2_Visible")
            ' The checkbox edit is logged separately from the rate edit.
            MyBase.PropertyModified(Of Boolean)("ActivityRate2_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Same Conditional rule as the other nullable rates: View mode hides an unset value.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' An unset rate in View mode returns False, and any stored GUID
                            ' returns True.
                            If ActivityRate2 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is read only from UserDefinedToolTip for key ActivityRate2.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ActivityRate2")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Third nullable rate GUID, with the same pattern as ActivityRate1 and ActivityRate2.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate3")>
    Public Property ActivityRate3 As System.Guid?
        Get
            ' Design mode returns a fixed GUID, so design-time bindings always see a value.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' The getter returns Nothing whenever the model holds no third rate.
                    If ItemModel.ActivityRate3 IsNot Nothing Then
                        Return ItemModel.ActivityRate3
                    End If
                End If
            End If
        End Get
        Set(value As System.Guid?)
            ' No model, no write and no flags.
            If ItemModel IsNot Nothing Then
                ' The pre-assignment value is kept for the change log.
                Dim oldValue As System.Guid? = ItemModel.ActivityRate3
                If ChangePropertyValue(ItemModel.ActivityRate3, value, "ActivityRate3") = True Then
                    ' Visibility is tied to this rate being Nothing, hence the paired
                    ' notification.
                    RaisePropertyChanged("ActivityRate3")
                    RaisePropertyChanged("ActivityRate3_Visible")
                End If
                ' The dirty propagation runs for every assignment once a model exists.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Reports the old Guid? value to the base class.
                MyBase.PropertyModified(Of System.Guid?)("ActivityRate3", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ActivityRate3, default text "Activity Rate 3".
    ''' </summary>
    Public ReadOnly Property ActivityRate3_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ActivityRate3", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ActivityRate3", "Activity Rate 3")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' True exactly while ActivityRate3 has a GUID.
    ''' </summary>
    Public Property ActivityRate3_IsChecked As Boolean
        Get
            Return ActivityRate3 IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The prior checked state is derived before the branch assignment.
            Dim bOldValue As Boolean = ActivityRate3 IsNot Nothing
            If value = False Then
                ActivityRate3 = Nothing
            Else
                ActivityRate3 = Nothing
            End If
            ' Both dependent properties are raised after the assignment, whether or not the rate
            ' changed.
            RaisePropertyChanged("ActivityRate3_IsChecked")
            RaisePropertyChanged("ActivityRate3_Visible")
            ' The checkbox change is tracked under ActivityRate3_IsChecked.
            MyBase.PropertyModified(Of Boolean)("ActivityRate3_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Under Conditional, an unset third rate is hidden in View mode only.
    ''' </summary>
    Public ReadOnly Property ActivityRate3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' A stored GUID shows the field in View mode, and Nothing hides it.
                            If ActivityRate3 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes from UserDefinedToolTip for key ActivityRate3 and nowhere else.
    ''' </summary>
    Public ReadOnly Property ActivityRate3_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ActivityRate3")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Fourth and last nullable rate GUID of the series, with the same pattern as the others.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate4")>
    Public Property ActivityRate4 As System.Guid?
        Get
            ' Design mode returns a fixed GUID parsed from a literal.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' A missing fourth rate makes the getter return Nothing.
                    If ItemModel.ActivityRate4 IsNot Nothing Then
                        Return ItemModel.ActivityRate4
                    End If
                End If
            End If
        End Get
        Set(value As System.Guid?)
            ' Skips the whole update without a model.
            If ItemModel IsNot Nothing Then
                ' Captures the old rate before the model changes.
                Dim oldValue As System.Guid? = ItemModel.ActivityRate4
                If ChangePropertyValue(ItemModel.ActivityRate4, value, "ActivityRate4") = True Then
                    ' The value and its View-mode visibility are renotified together.
                    RaisePropertyChanged("ActivityRate4")
                    RaisePropertyChanged("ActivityRate4_Visible")
                End If
                ' The dirty state spreads to the model, the attached collection and this item on
                ' every write.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Records the previous Guid? for ActivityRate4.
                MyBase.PropertyModified(Of System.Guid?)("ActivityRate4", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ActivityRate4, default text "Activity Rate 4".
    ''' </summary>
    Public ReadOnly Property ActivityRate4_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ActivityRate4", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ActivityRate4", "Activity Rate 4")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Checked means ActivityRate4 is not Nothing.
    ''' </summary>
    Public Property ActivityRate4_IsChecked As Boolean
        Get
            Return ActivityRate4 IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The old checked state comes from the rate as it stands before the branch.
            Dim bOldValue As Boolean = ActivityRate4 IsNot Nothing
            If value = False Then
                ActivityRate4 = Nothing
            Else
                ActivityRate4 = Nothing
            End If
            ' IsChecked and Visible are notified after the rate has been assigned.
            RaisePropertyChanged("ActivityRate4_IsChecked")
            RaisePropertyChanged("ActivityRate4_Visible")
            ' The checkbox edit gets its own PropertyModified entry.
            MyBase.PropertyModified(Of Boolean)("ActivityRate4_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Conditional hides an unset fourth rate in View mode and shows it in other modes.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate4")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode Nothing returns False and a GUID returns True.
                            If ActivityRate4 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is taken only from the user-defined text for key ActivityRate4.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ActivityRate4")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Nullable GUID linking to a charge row, so the charge link can be absent.
    ''' </summary>
    <VSEditor("tblActivityRateCharge", "ActivityRateCharge")>
    Public Property ActivityRateCharge As System.Guid?
        Get
            ' Design mode returns a fixed GUID, so ActivityRateCharge_IsChecked appears checked.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' When the model has no charge link, the getter returns Nothing.
                    If ItemModel.ActivityRateCharge IsNot Nothing Then
                        Return ItemModel.ActivityRateCharge
                    End If
                End If
            End If
        End Get
        Set(value As System.Guid?)
            ' A write without a model is dropped.
            If ItemModel IsNot Nothing Then
                ' The old link, possibly Nothing, is captured for PropertyModified.
                Dim oldValue As System.Guid? = ItemModel.ActivityRateCharge
                If ChangePropertyValue(ItemModel.ActivityRateCharge, value, "ActivityRateCharge") = True Then
                    ' Visibility follows whether the link is set, so it is renotified with the
                    ' value.
                    RaisePropertyChanged("ActivityRateCharge")
                    RaisePropertyChanged("ActivityRateCharge_Visible")
                End If
                ' Marks the row dirty on every assignment that reaches here.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous link value with the nullable type argument.
                MyBase.PropertyModified(Of System.Guid?)("ActivityRateCharge", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ActivityRateCharge, default text "Activity Rate Charge".
    ''' </summary>
    Public ReadOnly Property ActivityRateCharge_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ActivityRateCharge", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ActivityRateCharge", "Activity Rate Charge")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' True while a charge link is stored.
    ''' </summary>
    Public Property ActivityRateCharge_IsChecked As Boolean
        Get
            Return ActivityRateCharge IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The checked state before the assignment is computed from the current link.
            Dim bOldValue As Boolean = ActivityRateCharge IsNot Nothing
            If value = False Then
                ActivityRateCharge = Nothing
            Else
                ActivityRateCharge = Nothing
            End If
            ' Raised unconditionally so bound checkboxes and visibility re-read the link.
            RaisePropertyChanged("ActivityRateCharge_IsChecked")
            RaisePropertyChanged("ActivityRateCharge_Visible")
            ' The checkbox change is logged under its own name.
            MyBase.PropertyModified(Of Boolean)("ActivityRateCharge_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Conditional shows the field outside View mode and, in View mode, only when a link is set.
    ''' </summary>
    Public ReadOnly Property ActivityRateCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateCharge")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' A Nothing link in View mode hides the field.
                            If ActivityRateCharge Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes solely from UserDefinedToolTip for key ActivityRateCharge.
    ''' </summary>
    Public ReadOnly Property ActivityRateCharge_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ActivityRateCharge")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' One-character charge-basis code, with MaxLength 1 on the attribute only. The setter stores a
    ''' longer string such as "AB" unchanged.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public Property ActivityRateChargeBasis As String
        Get
            ' Design mode returns a descriptive literal instead of a one-character code.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ActivityRateChargeBasis Value)"
            Else
                ' Without a model the getter returns Nothing, which the visibility rule reads as
                ' blank.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityRateChargeBasis
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing assignments are ignored, so the basis can be blanked only with "".
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' Captures the old code before the update.
                    Dim oldValue As String = ItemModel.ActivityRateChargeBasis
                    If ChangePropertyValue(ItemModel.ActivityRateChargeBasis, value, "ActivityRateChargeBasis") = True Then
                        ' Visibility depends on the code being blank in View mode, so both are
                        ' notified.
                        RaisePropertyChanged("ActivityRateChargeBasis")
                        RaisePropertyChanged("ActivityRateChargeBasis_Visible")
                    End If
                    ' Any non-Nothing write dirties the model and its containers.
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    ' Reports the previous code as a String.
                    MyBase.PropertyModified(Of String)("ActivityRateChargeBasis", oldValue, True)

                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ActivityRateChargeBasis, default text "Activity Rate Charge Basis".
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ActivityRateChargeBasis", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Content-aware visibility for the basis code.
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' A blank or Nothing code hides the field in View mode. For example, a
                            ' code of "W" returns True.
                            If ActivityRateChargeBasis = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Other view modes always display the field.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip lookup falls back to the language resource. If UserDefinedToolTip gives no text,
    ''' XperiosLanguage is asked for key ActivityRateChargeBasis_ToolTip, with empty text as its
    ''' default, so the result stays empty when neither source has an entry.
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ActivityRateChargeBasis")
            If sTT = "" Then sTT = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis_ToolTip", "")


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Minimum age held as a Byte, so valid values run from 0 to 255. A caller converting an
    ''' Integer such as 300 to Byte gets an OverflowException before this setter runs.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AgeFrom")>
    Public Property AgeFrom As Byte
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Without a model the getter yields the Byte default of 0.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AgeFrom
                End If
            End If
        End Get
        Set(value As Byte)
            ' Ignored when no model is present.
            If ItemModel IsNot Nothing Then
                ' The old age is captured before the update for PropertyModified.
                Dim oldValue As Byte = ItemModel.AgeFrom
                ' Only AgeFrom is notified, because its visibility never depends on the value.
                If ChangePropertyValue(ItemModel.AgeFrom, value, "AgeFrom") = True Then
                    RaisePropertyChanged("AgeFrom")
                End If
                ' The dirty marking is unconditional once a model exists, so re-entering the same
                ' age still flags the row.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logged with the Byte type argument.
                MyBase.PropertyModified(Of Byte)("AgeFrom", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key AgeFrom, default text "Age From".
    ''' </summary>
    Public ReadOnly Property AgeFrom_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("AgeFrom", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Conditional never hides AgeFrom, even when it is 0.
    ''' </summary>
    Public ReadOnly Property AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeFrom")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Every ViewMode falls to Case Else and shows the field.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes only from UserDefinedToolTip for key AgeFrom.
    ''' </summary>
    Public ReadOnly Property AgeFrom_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("AgeFrom")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Maximum age as a Byte, limited to the 0 to 255 range of the type. It is stored independently
    ''' of AgeFrom.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AgeTo")>
    Public Property AgeTo As Byte
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' With no model the getter returns 0, the Byte default.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AgeTo
                End If
            End If
        End Get
        Set(value As Byte)
            ' Model-less writes are discarded.
            If ItemModel IsNot Nothing Then
                ' The old maximum age is recorded before ChangePropertyValue runs.
                Dim oldValue As Byte = ItemModel.AgeTo
                ' Only the value itself is renotified.
                If ChangePropertyValue(ItemModel.AgeTo, value, "AgeTo") = True Then
                    RaisePropertyChanged("AgeTo")
                End If
                ' Flags the row dirty even for an unchanged age.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Records the previous AgeTo as a Byte.
                MyBase.PropertyModified(Of Byte)("AgeTo", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key AgeTo, default text "Age To".
    ''' </summary>
    Public ReadOnly Property AgeTo_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("AgeTo", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' AgeTo is visible under both Visible and Conditional, whatever the ViewMode.
    ''' </summary>
    Public ReadOnly Property AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeTo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' No ViewMode-specific case exists, so Case Else always shows the field.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is looked up only under key AgeTo.
    ''' </summary>
    Public ReadOnly Property AgeTo_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("AgeTo")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Nullable Integer upper limit for band 1. It pairs with Band2UpperLimit and Band3UpperLimit
    ''' and the Band2 to Band4 charges below.
    ''' </summary>
    <VSEditor("tblActivityRateCharge", "Band1UpperLimit")>
    Public Property Band1UpperLimit As Integer?
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    ' A Nothing limit in the model makes the getter return Nothing.
                    If ItemModel.Band1UpperLimit IsNot Nothing Then
                        Return ItemModel.Band1UpperLimit
                    End If
                End If
            End If
        End Get
        Set(value As Integer?)
            ' No model means no write.
            If ItemModel IsNot Nothing Then
                ' The old limit, possibly Nothing, is captured for the change log.
                Dim oldValue As Integer? = ItemModel.Band1UpperLimit
                If ChangePropertyValue(ItemModel.Band1UpperLimit, value, "Band1UpperLimit") = True Then
                    ' The limit and its visibility, which hides a zero limit in View mode, are
                    ' notified together.
                    RaisePropertyChanged("Band1UpperLimit")
                    RaisePropertyChanged("Band1UpperLimit_Visible")
                End If
                ' The dirty marking runs for every assignment with a model present.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logged with the Integer? type argument.
                MyBase.PropertyModified(Of Integer?)("Band1UpperLimit", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key Band1UpperLimit, falling back to the default text passed as the second argument.
    ''' </summary>
    Public ReadOnly Property Band1UpperLimit_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Band1UpperLimit", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("Band1UpperLimit", "Band 1Upper Limit")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Checked while a band-1 limit is stored, that is, while Band1UpperLimit is not Nothing.
    ''' </summary>
    Public Property Band1UpperLimit_IsChecked As Boolean
        Get
            Return Band1UpperLimit() IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The current null state of the limit is captured and passed to PropertyModified as
            ' the checkbox's old value.
            Dim bOldValue As Boolean = Band1UpperLimit() IsNot Nothing
            ' Renotifies the checkbox and the visibility so bound controls re-read them.
            RaisePropertyChanged("Band1UpperLimit_IsChecked")
            RaisePropertyChanged("Band1UpperLimit_Visible")
            ' The checkbox entry is logged under Band1UpperLimit_IsChecked.
            MyBase.PropertyModified(Of Boolean)("Band1UpperLimit_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Under Conditional, View mode hides a zero limit and every other mode shows the field.
    ''' </summary>
    Public ReadOnly Property Band1UpperLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Band1UpperLimit")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' For example, a limit of 10 in View mode returns True, and a limit of
                            ' 0 returns False.
                            If Band1UpperLimit = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Any unrecognised visibility state hides the limit.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is sourced only from UserDefinedToolTip for key Band1UpperLimit.
    ''' </summary>
    Public ReadOnly Property Band1UpperLimit_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("Band1UpperLimit")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Display text for Band2Charge. UserGetFormattedValue can supply the text. Otherwise
    ''' String.Format uses the current culture's currency pattern, so 12.5 becomes "£12.50" under an
    ''' en-GB culture, and a Nothing charge produces an empty string because composite formatting
    ''' writes nothing for a null argument.
    ''' </summary>
    Public ReadOnly Property Band2Charge_Formatted As String
        Get
            Dim sVal As String = ""
            ' The formatted value is rebuilt on every read, so it always reflects the charge
            ' currently held by the model.
            If UserGetFormattedValue("Band2Charge", sVal) = False Then sVal = String.Format("{0:c}", Band2Charge)
            Return sVal
        End Get
    End Property
    ''' <summary>
    ''' Nullable Decimal charge for band 2. An absent charge is Nothing, not 0.
    ''' </summary>
    <VSEditor("tblActivityRateCharge", "Band2Charge")>
    Public Property Band2Charge As Decimal?
        Get
            ' Design mode returns 1, which the formatted companion then shows as one currency
            ' unit.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    ' Nothing in the model makes the getter return Nothing.
                    If ItemModel.Band2Charge IsNot Nothing Then
                        Return ItemModel.Band2Charge
                    End If
                End If
            End If
        End Get
        Set(value As Decimal?)
            ' Charges assigned without a model are lost.
            If ItemModel IsNot Nothing Then
                ' The old charge is captured before the model is updated.
                Dim oldValue As Decimal? = ItemModel.Band2Charge
                If ChangePropertyValue(ItemModel.Band2Charge, value, "Band2Charge") = True Then
                    ' Band2Charge_Formatted and Band2Charge_Visible both derive from the charge,
                    ' so all three are notified together.
                    RaisePropertyChanged("Band2Charge")
                    RaisePropertyChanged("Band2Charge_Formatted")
                    RaisePropertyChanged("Band2Charge_Visible")
                End If
                ' The row is marked dirty even when the charge is unchanged.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Reports the previous Decimal? to the base class.
                MyBase.PropertyModified(Of Decimal?)("Band2Charge", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key Band2Charge, falling back to the default text passed as the second argument.
    ''' </summary>
    Public ReadOnly Property Band2Charge_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Band2Charge", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("Band2Charge", "Band 2Charge")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Checked while a band-2 charge is stored.
    ''' </summary>
    Public Property Band2Charge_IsChecked As Boolean
        Get
            Return Band2Charge() IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The null state of the charge before this call is used as the checkbox's old value.
            Dim bOldValue As Boolean = Band2Charge() IsNot Nothing
            ' Bound checkbox and visibility are told to refresh.
            RaisePropertyChanged("Band2Charge_IsChecked")
            RaisePropertyChanged("Band2Charge_Visible")
            ' The checkbox edit is logged separately from the charge edit.
            MyBase.PropertyModified(Of Boolean)("Band2Charge_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Under Conditional, View mode hides a zero charge.
    ''' </summary>
    Public ReadOnly Property Band2Charge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Band2Charge")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Decimal equality ignores scale, so a stored 0.00 equals 0 and hides
                            ' the field in View mode, while 4.50 returns True.
                            If Band2Charge = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Unknown visibility states hide the charge.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is taken only from the user-defined source for key Band2Charge.
    ''' </summary>
    Public ReadOnly Property Band2Charge_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("Band2Charge")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Nullable Integer upper limit for band 2, with the same shape as Band1UpperLimit.
    ''' </summary>
    <VSEditor("tblActivityRateCharge", "Band2UpperLimit")>
    Public Property Band2UpperLimit As Integer?
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns Nothing when the model has no band-2 limit.
                    If ItemModel.Band2UpperLimit IsNot Nothing Then
                        Return ItemModel.Band2UpperLimit
                    End If
                End If
            End If
        End Get
        Set(value As Integer?)
            ' Skipped entirely without a model.
            If ItemModel IsNot Nothing Then
                ' The old limit is captured before the change.
                Dim oldValue As Integer? = ItemModel.Band2UpperLimit
                If ChangePropertyValue(ItemModel.Band2UpperLimit, value, "Band2UpperLimit") = True Then
                    ' The value and its View-mode visibility are renotified together.
                    RaisePropertyChanged("Band2UpperLimit")
                    RaisePropertyChanged("Band2UpperLimit_Visible")
                End If
                ' The dirty marking happens on every assignment that reaches this block.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logged with the Integer? type argument.
                MyBase.PropertyModified(Of Integer?)("Band2UpperLimit", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key Band2UpperLimit, falling back to the default text passed as the second argument.
    ''' </summary>
    Public ReadOnly Property Band2UpperLimit_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Band2UpperLimit", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("Band2UpperLimit", "Band 2Upper Limit")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Checked while a band-2 limit exists.
    ''' </summary>
    Public Property Band2UpperLimit_IsChecked As Boolean
        Get
            Return Band2UpperLimit() IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Captures whether a limit is currently stored, for use as the logged old value.
            Dim bOldValue As Boolean = Band2UpperLimit() IsNot Nothing
            ' Refreshes the checkbox and visibility bindings.
            RaisePropertyChanged("Band2UpperLimit_IsChecked")
            RaisePropertyChanged("Band2UpperLimit_Visible")
            ' The checkbox entry is recorded under its own name.
            MyBase.PropertyModified(Of Boolean)("Band2UpperLimit_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Under Conditional, View mode hides a zero limit.
    ''' </summary>
    Public ReadOnly Property Band2UpperLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Band2UpperLimit")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a limit of 0 returns False, and 25 returns True.
                            If Band2UpperLimit = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes only from UserDefinedToolTip for key Band2UpperLimit.
    ''' </summary>
    Public ReadOnly Property Band2UpperLimit_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("Band2UpperLimit")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Display text for Band3Charge: the user hook first, otherwise the current culture's currency
    ''' format, with a Nothing charge giving an empty string.
    ''' </summary>
    Public ReadOnly Property Band3Charge_Formatted As String
        Get
            Dim sVal As String = ""
            ' This uses String.Format without a provider, so it follows the current culture,
            ' whereas the date _Formatted members pass CurrentUICulture explicitly.
            If UserGetFormattedValue("Band3Charge", sVal) = False Then sVal = String.Format("{0:c}", Band3Charge)
            Return sVal
        End Get
    End Property
    ''' <summary>
    ''' Nullable Decimal charge for band 3.
    ''' </summary>
    <VSEditor("tblActivityRateCharge", "Band3Charge")>
    Public Property Band3Charge As Decimal?
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    ' The getter returns Nothing when no band-3 charge is stored.
                    If ItemModel.Band3Charge IsNot Nothing Then
                        Return ItemModel.Band3Charge
                    End If
                End If
            End If
        End Get
        Set(value As Decimal?)
            ' No model, so the write is ignored.
            If ItemModel IsNot Nothing Then
                ' The old charge is recorded before the update.
                Dim oldValue As Decimal? = ItemModel.Band3Charge
                If ChangePropertyValue(ItemModel.Band3Charge, value, "Band3Charge") = True Then
                    ' The formatted text and the visibility depend on the charge and are raised
                    ' with it.
                    RaisePropertyChanged("Band3Charge")
                    RaisePropertyChanged("Band3Charge_Formatted")
                    RaisePropertyChanged("Band3Charge_Visible")
                End If
                ' The dirty flags are set even when the charge is re-entered unchanged.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Records the previous Decimal? charge.
                MyBase.PropertyModified(Of Decimal?)("Band3Charge", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key Band3Charge, falling back to the default text passed as the second argument.
    ''' </summary>
    Public ReadOnly Property Band3Charge_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Band3Charge", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("Band3Charge", "Band 3Charge")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' True while a band-3 charge is stored.
    ''' </summary>
    Public Property Band3Charge_IsChecked As Boolean
        Get
            Return Band3Charge() IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The current null state of the charge is captured as the old checkbox value.
            Dim bOldValue As Boolean = Band3Charge() IsNot Nothing
            ' Asks bound controls to re-read the checkbox and visibility.
            RaisePropertyChanged("Band3Charge_IsChecked")
            RaisePropertyChanged("Band3Charge_Visible")
            ' Logged as a checkbox change for Band3Charge.
            MyBase.PropertyModified(Of Boolean)("Band3Charge_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Conditional hides a zero band-3 charge in View mode only.
    ''' </summary>
    Public ReadOnly Property Band3Charge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Band3Charge")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' A stored 0.00 compares equal to 0 and hides the field, while 7.25
                            ' shows it.
                            If Band3Charge = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is supplied only by UserDefinedToolTip for key Band3Charge.
    ''' </summary>
    Public ReadOnly Property Band3Charge_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("Band3Charge")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Nullable Integer upper limit for band 3.
    ''' </summary>
    <VSEditor("tblActivityRateCharge", "Band3UpperLimit")>
    Public Property Band3UpperLimit As Integer?
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    ' The getter returns Nothing when the model has no band-3 limit.
                    If ItemModel.Band3UpperLimit IsNot Nothing Then
                        Return ItemModel.Band3UpperLimit
                    End If
                End If
            End If
        End Get
        Set(value As Integer?)
            ' Requires a model, otherwise nothing happens.
            If ItemModel IsNot Nothing Then
                ' The previous limit is captured for the change log.
                Dim oldValue As Integer? = ItemModel.Band3UpperLimit
                If ChangePropertyValue(ItemModel.Band3UpperLimit, value, "Band3UpperLimit") = True Then
                    ' Value and visibility are notified together.
                    RaisePropertyChanged("Band3UpperLimit")
                    RaisePropertyChanged("Band3UpperLimit_Visible")
                End If
                ' Every assignment with a model present dirties the row and its containers.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the old Integer? value.
                MyBase.PropertyModified(Of Integer?)("Band3UpperLimit", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key Band3UpperLimit, falling back to the default text passed as the second argument.
    ''' </summary>
    Public ReadOnly Property Band3UpperLimit_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Band3UpperLimit", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("Band3UpperLimit", "Band 3Upper Limit")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Checked while a band-3 limit is stored.
    ''' </summary>
    Public Property Band3UpperLimit_IsChecked As Boolean
        Get
            Return Band3UpperLimit() IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The null state of the limit before this call is used as the old checkbox value.
            Dim bOldValue As Boolean = Band3UpperLimit() IsNot Nothing
            ' Refreshes the checkbox and visibility bindings.
            RaisePropertyChanged("Band3UpperLimit_IsChecked")
            RaisePropertyChanged("Band3UpperLimit_Visible")
            ' Records the checkbox change under its own property name.
            MyBase.PropertyModified(Of Boolean)("Band3UpperLimit_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Under Conditional, View mode hides a zero band-3 limit.
    ''' </summary>
    Public ReadOnly Property Band3UpperLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Band3UpperLimit")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' For example, 0 in View mode returns False and 40 returns True.
                            If Band3UpperLimit = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes solely from the user-defined text for key Band3UpperLimit.
    ''' </summary>
    Public ReadOnly Property Band3UpperLimit_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("Band3UpperLimit")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Display text for Band4Charge, built the same way as the other band charges: the user hook
    ''' first, then the culture currency format.
    ''' </summary>
    Public ReadOnly Property Band4Charge_Formatted As String
        Get
            Dim sVal As String = ""
            ' With Nothing as the argument the result is an empty string, not a zero amount.
            If UserGetFormattedValue("Band4Charge", sVal) = False Then sVal = String.Format("{0:c}", Band4Charge)
            Return sVal
        End Get
    End Property
    ''' <summary>
    ''' Nullable Decimal charge for band 4, the last charge band. No matching Band4UpperLimit exists
    ''' in this class.
    ''' </summary>
    <VSEditor("tblActivityRateCharge", "Band4Charge")>
    Public Property Band4Charge As Decimal?
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    ' The getter returns Nothing when no band-4 charge is stored.
                    If ItemModel.Band4Charge IsNot Nothing Then
                        Return ItemModel.Band4Charge
                    End If
                End If
            End If
        End Get
        Set(value As Decimal?)
            ' The assignment is discarded without a model.
            If ItemModel IsNot Nothing Then
                ' The old charge is captured before the update.
                Dim oldValue As Decimal? = ItemModel.Band4Charge
                If ChangePropertyValue(ItemModel.Band4Charge, value, "Band4Charge") = True Then
                    ' Raises the value, its formatted text and its visibility together.
                    RaisePropertyChanged("Band4Charge")
                    RaisePropertyChanged("Band4Charge_Formatted")
                    RaisePropertyChanged("Band4Charge_Visible")
                End If
                ' Marks the row dirty on every assignment that reaches here.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Reports the previous Decimal? charge.
                MyBase.PropertyModified(Of Decimal?)("Band4Charge", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key Band4Charge, falling back to the default text passed as the second argument.
    ''' </summary>
    Public ReadOnly Property Band4Charge_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Band4Charge", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("Band4Charge", "Band 4Charge")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Checked while a band-4 charge exists.
    ''' </summary>
    Public Property Band4Charge_IsChecked As Boolean
        Get
            Return Band4Charge() IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The current null state of the charge is captured as the old checkbox value.
            Dim bOldValue As Boolean = Band4Charge() IsNot Nothing
            ' Bound checkbox and visibility are refreshed.
            RaisePropertyChanged("Band4Charge_IsChecked")
            RaisePropertyChanged("Band4Charge_Visible")
            ' Logged under Band4Charge_IsChecked.
            MyBase.PropertyModified(Of Boolean)("Band4Charge_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Conditional hides a zero band-4 charge in View mode.
    ''' </summary>
    Public ReadOnly Property Band4Charge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Band4Charge")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' A stored 0.00 hides the field in View mode, and 3 shows it.
                            If Band4Charge = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is taken only from UserDefinedToolTip for key Band4Charge.
    ''' </summary>
    Public ReadOnly Property Band4Charge_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("Band4Charge")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Booker's first name, a 30-character string on the attribute that the setter does not
    ''' length-check. It is separate from the FirstName field further down.
    ''' </summary>
    <VSEditor("tblContact", "BookerFirstName", MaxLength:=30)>
    Public Property BookerFirstName As String
        Get
            ' The design-mode literal is the same text that FirstName returns.
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            Else
                ' Without a model the getter yields Nothing, which the visibility rule reads as
                ' blank.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.BookerFirstName
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing assignments are ignored, so a booker name cannot be nulled through this
            ' property.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The old name is captured first for PropertyModified.
                    Dim oldValue As String = ItemModel.BookerFirstName
                    If ChangePropertyValue(ItemModel.BookerFirstName, value, "BookerFirstName") = True Then
                        ' Visibility depends on the name being blank in View mode, so both are
                        ' notified.
                        RaisePropertyChanged("BookerFirstName")
                        RaisePropertyChanged("BookerFirstName_Visible")
                    End If
                    ' Any non-Nothing assignment dirties the row, even a repeat of the same name.
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    ' Reports the previous name as a String.
                    MyBase.PropertyModified(Of String)("BookerFirstName", oldValue, True)

                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Key BookerFirstName, default text "Booker First Name".
    ''' </summary>
    Public ReadOnly Property BookerFirstName_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("BookerFirstName", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("BookerFirstName", "Booker First Name")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Content-aware visibility for the booker's first name.
    ''' </summary>
    Public ReadOnly Property BookerFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookerFirstName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a blank or Nothing name hides the field.
                            If BookerFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Other modes always show the field.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Looks up the user-defined tooltip under key FirstName, not BookerFirstName, so this field
    ''' shows whatever tooltip is defined for FirstName.
    ''' </summary>
    Public ReadOnly Property BookerFirstName_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("FirstName")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Booker's last name, a 30-character string on the attribute that the setter does not enforce.
    ''' It is separate from LastName.
    ''' </summary>
    <VSEditor("tblContact", "BookerLastName", MaxLength:=30)>
    Public Property BookerLastName As String
        Get
            ' The design-mode literal matches the one LastName returns.
            If Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            Else
                ' Without a model the getter returns Nothing.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.BookerLastName
                End If
            End If
        End Get
        Set(value As String)
            ' Ignores Nothing, keeping the stored last name.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' Captures the current last name before the update.
                    Dim oldValue As String = ItemModel.BookerLastName
                    If ChangePropertyValue(ItemModel.BookerLastName, value, "BookerLastName") = True Then
                        ' The value and its content-dependent visibility are raised together.
                        RaisePropertyChanged("BookerLastName")
                        RaisePropertyChanged("BookerLastName_Visible")
                    End If
                    ' Dirties the model and its containers on each non-Nothing write.
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    ' Logs the previous last name.
                    MyBase.PropertyModified(Of String)("BookerLastName", oldValue, True)

                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Key BookerLastName, default text "Booker Last Name".
    ''' </summary>
    Public ReadOnly Property BookerLastName_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("BookerLastName", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("BookerLastName", "Booker Last Name")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Hidden in View mode when the booker's last name is blank.
    ''' </summary>
    Public ReadOnly Property BookerLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookerLastName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' "" and Nothing both hide the field in View mode.
                            If BookerLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside View mode the field is always visible.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the tooltip under key LastName, sharing it with the LastName field.
    ''' </summary>
    Public ReadOnly Property BookerLastName_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("LastName")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Display text for Charge. The user hook wins when it returns True; otherwise the current
    ''' culture's currency format is used, and Nothing gives an empty string.
    ''' </summary>
    Public ReadOnly Property Charge_Formatted As String
        Get
            Dim sVal As String = ""
            ' For example, 20 under en-US formats as "$20.00".
            If UserGetFormattedValue("Charge", sVal) = False Then sVal = String.Format("{0:c}", Charge)
            Return sVal
        End Get
    End Property
    ''' <summary>
    ''' Nullable Decimal charge, separate from the per-band charges.
    ''' </summary>
    <VSEditor("tblActivityRateCharge", "Charge")>
    Public Property Charge As Decimal?
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    ' The getter returns Nothing when no charge is stored.
                    If ItemModel.Charge IsNot Nothing Then
                        Return ItemModel.Charge
                    End If
                End If
            End If
        End Get
        Set(value As Decimal?)
            ' The write is dropped when no model is present.
            If ItemModel IsNot Nothing Then
                ' The old charge is captured for the change log.
                Dim oldValue As Decimal? = ItemModel.Charge
                If ChangePropertyValue(ItemModel.Charge, value, "Charge") = True Then
                    ' Charge, Charge_Formatted and Charge_Visible are raised together, since the
                    ' latter two derive from the charge.
                    RaisePropertyChanged("Charge")
                    RaisePropertyChanged("Charge_Formatted")
                    RaisePropertyChanged("Charge_Visible")
                End If
                ' Marks the row dirty even for an unchanged charge.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Records the previous Decimal? value.
                MyBase.PropertyModified(Of Decimal?)("Charge", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key Charge, default text "Charge".
    ''' </summary>
    Public ReadOnly Property Charge_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Charge", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("Charge", "Charge")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Checked while a charge is stored.
    ''' </summary>
    Public Property Charge_IsChecked As Boolean
        Get
            Return Charge() IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The null state before this call becomes the logged old value.
            Dim bOldValue As Boolean = Charge() IsNot Nothing
            ' Refreshes the checkbox and visibility bindings.
            RaisePropertyChanged("Charge_IsChecked")
            RaisePropertyChanged("Charge_Visible")
            ' Recorded as a checkbox change for Charge.
            MyBase.PropertyModified(Of Boolean)("Charge_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Conditional hides a zero charge in View mode.
    ''' </summary>
    Public ReadOnly Property Charge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Charge")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' For example, 0.00 in View mode returns False and 15 returns True.
                            If Charge = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes only from UserDefinedToolTip for key Charge.
    ''' </summary>
    Public ReadOnly Property Charge_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("Charge")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Formats DateApprovedByTeacher with the pattern dd-MMM-yy: a two-digit day, the abbreviated
    ''' month name and a two-digit year. The month name comes from CurrentUICulture, not
    ''' CurrentCulture.
    ''' </summary>
    Public ReadOnly Property DateApprovedByTeacher_Formatted As String
        Get
            Dim sVal As String = ""
            ' A True result from UserGetFormattedValue means sVal already holds the
            ' caller-supplied text and the default formatting is skipped.
            If UserGetFormattedValue("DateApprovedByTeacher", sVal) = False Then
                ' Formatting happens only when a date is set. Otherwise sVal keeps the empty text
                ' it started with.
                If DateApprovedByTeacher() IsNot Nothing Then sVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateApprovedByTeacher)
            End If
            Return sVal
        End Get
    End Property
    ''' <summary>
    ''' Nullable approval date, so an unapproved request holds Nothing.
    ''' </summary>
    <VSEditor("tblServiceRequest", "DateApprovedByTeacher")>
    Public Property DateApprovedByTeacher As System.DateTime?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode converts a fixed date string with CType, which parses it using the
                ' current culture.
                Return CType("01-Jan-2000", System.DateTime)
            Else
                If ItemModel IsNot Nothing Then
                    ' The getter returns Nothing when the model has no approval date.
                    If ItemModel.DateApprovedByTeacher IsNot Nothing Then
                        Return ItemModel.DateApprovedByTeacher
                    End If
                End If
            End If
        End Get
        Set(value As System.DateTime?)
            ' No model, no update.
            If ItemModel IsNot Nothing Then
                ' The old date, possibly Nothing, is captured for PropertyModified.
                Dim oldValue As System.DateTime? = ItemModel.DateApprovedByTeacher
                If ChangePropertyValue(ItemModel.DateApprovedByTeacher, value, "DateApprovedByTeacher") = True Then
                    ' The date, its formatted text and its visibility are notified together
                    ' because the latter two derive from it.
                    RaisePropertyChanged("DateApprovedByTeacher")
                    RaisePropertyChanged("DateApprovedByTeacher_Formatted")
                    RaisePropertyChanged("DateApprovedByTeacher_Visible")
                End If
                ' The dirty flags are set on every assignment with a model, changed or not.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logged with the DateTime? type argument.
                MyBase.PropertyModified(Of System.DateTime?)("DateApprovedByTeacher", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key DateApprovedByTeacher, default text "Date Approved By Teacher".
    ''' </summary>
    Public ReadOnly Property DateApprovedByTeacher_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("DateApprovedByTeacher", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("DateApprovedByTeacher", "Date Approved By Teacher")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Checkbox bound to whether an approval date exists. Checking it stamps today's date and
    ''' unchecking it clears the date.
    ''' </summary>
    Public Property DateApprovedByTeacher_IsChecked As Boolean
        Get
            ' True while the date holds a value.
            Return DateApprovedByTeacher() IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The previous checked state is taken before the date is changed.
            Dim bOldValue As Boolean = DateApprovedByTeacher() IsNot Nothing
            If value = False Then
                ' Unchecking clears the date to Nothing.
                DateApprovedByTeacher = Nothing
            Else
                ' Date.Now.Date drops the time of day, so checking the box always stores local
                ' midnight of the current day.
                DateApprovedByTeacher = Date.Now.Date
            End If
            ' Both companions are raised after the date assignment, which also raised its own
            ' notifications if the date changed.
            RaisePropertyChanged("DateApprovedByTeacher_IsChecked")
            RaisePropertyChanged("DateApprovedByTeacher_Visible")
            ' The checkbox transition is logged separately from the date change.
            MyBase.PropertyModified(Of Boolean)("DateApprovedByTeacher_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Under Conditional, View mode hides a missing approval date.
    ''' </summary>
    Public ReadOnly Property DateApprovedByTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateApprovedByTeacher")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode Nothing returns False and any set date returns True.
                            If DateApprovedByTeacher Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is taken only from UserDefinedToolTip for key DateApprovedByTeacher.
    ''' </summary>
    Public ReadOnly Property DateApprovedByTeacher_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("DateApprovedByTeacher")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Long descriptive text with an attribute MaxLength of 4000 that is not enforced here. The
    ''' setter stores whatever non-Nothing string it receives.
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=4000)>
    Public Property DescriptionDetail As String
        Get
            ' Design mode returns a literal naming the property.
            If Bootstrapper.IsDesignMode = True Then
                Return "(DescriptionDetail Value)"
            Else
                ' Without a model the getter returns Nothing, which counts as blank for
                ' visibility.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DescriptionDetail
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing assignments are ignored, so bindings cannot null the description.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The previous text is captured before ChangePropertyValue runs.
                    Dim oldValue As String = ItemModel.DescriptionDetail
                    If ChangePropertyValue(ItemModel.DescriptionDetail, value, "DescriptionDetail") = True Then
                        ' The value and its View-mode visibility are raised together.
                        RaisePropertyChanged("DescriptionDetail")
                        RaisePropertyChanged("DescriptionDetail_Visible")
                    End If
                    ' Each non-Nothing write marks the row dirty.
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    ' Reports the old description as a String.
                    MyBase.PropertyModified(Of String)("DescriptionDetail", oldValue, True)

                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Key DescriptionDetail, default text "Description Detail".
    ''' </summary>
    Public ReadOnly Property DescriptionDetail_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("DescriptionDetail", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' A blank description is hidden in View mode.
    ''' </summary>
    Public ReadOnly Property DescriptionDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DescriptionDetail")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' "" and Nothing both count as blank under the Visual Basic =
                            ' operator.
                            If DescriptionDetail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Other modes always show the field.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes only from the user-defined source for key DescriptionDetail.
    ''' </summary>
    Public ReadOnly Property DescriptionDetail_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("DescriptionDetail")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Integer duration.
    ''' </summary>
    <VSEditor("tblServiceRequest", "Duration")>
    Public Property Duration As Integer
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' With no model the getter yields 0, which the View-mode visibility rule then
                ' hides.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Duration
                End If
            End If
        End Get
        Set(value As Integer)
            ' Assignments without a model are discarded.
            If ItemModel IsNot Nothing Then
                ' The old duration is captured for PropertyModified.
                Dim oldValue As Integer = ItemModel.Duration
                ' Only Duration is notified. Duration_Visible depends on the value in View mode
                ' but is not raised here, so a bound visibility refreshes only when something else
                ' re-reads it.
                If ChangePropertyValue(ItemModel.Duration, value, "Duration") = True Then
                    RaisePropertyChanged("Duration")
                End If
                ' The row is marked dirty even if the duration is unchanged.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Integer.
                MyBase.PropertyModified(Of Integer)("Duration", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key Duration, default text "Duration".
    ''' </summary>
    Public ReadOnly Property Duration_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Duration", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("Duration", "Duration")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Unlike the other non-nullable numbers above, Duration can be hidden by its value under
    ''' Conditional.
    ''' </summary>
    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' A duration of 0 hides the field in View mode, and 60 shows it.
                            If Duration = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside View mode the field is always shown.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is taken only from UserDefinedToolTip for key Duration.
    ''' </summary>
    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("Duration")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' First name string with an attribute MaxLength of 30 that the setter does not check.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            ' Design mode returns the same literal as BookerFirstName.
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            Else
                ' Without a model the getter returns Nothing.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.FirstName
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the stored first name is kept.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The old name is captured first.
                    Dim oldValue As String = ItemModel.FirstName
                    If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") = True Then
                        ' The value and its content-dependent visibility are raised together.
                        RaisePropertyChanged("FirstName")
                        RaisePropertyChanged("FirstName_Visible")
                    End If
                    ' Every non-Nothing assignment marks the row dirty.
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    ' Logs the previous first name.
                    MyBase.PropertyModified(Of String)("FirstName", oldValue, True)

                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Key FirstName, default text "First Name".
    ''' </summary>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("FirstName", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' A blank first name is hidden in View mode.
    ''' </summary>
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' "" or Nothing in View mode returns False.
                            If FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Non-View modes show the field whatever its content.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' User-defined tooltip for key FirstName. BookerFirstName_ToolTip reads the same key, so
    ''' defining it affects both fields.
    ''' </summary>
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("FirstName")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Frequency as a Byte, limited to 0 to 255 by the type.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Frequency")>
    Public Property Frequency As Byte
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Without a model the getter returns 0.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Frequency
                End If
            End If
        End Get
        Set(value As Byte)
            ' No model means the write is dropped.
            If ItemModel IsNot Nothing Then
                ' The old frequency is captured for PropertyModified.
                Dim oldValue As Byte = ItemModel.Frequency
                ' Only Frequency is notified, because its visibility never depends on the value.
                If ChangePropertyValue(ItemModel.Frequency, value, "Frequency") = True Then
                    RaisePropertyChanged("Frequency")
                End If
                ' Flags the row dirty on every write with a model.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Byte.
                MyBase.PropertyModified(Of Byte)("Frequency", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key Frequency, default text "Frequency".
    ''' </summary>
    Public ReadOnly Property Frequency_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Frequency", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Conditional never hides Frequency, even at 0.
    ''' </summary>
    Public ReadOnly Property Frequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' All view modes reach Case Else and show the field.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Two-level tooltip: UserDefinedToolTip first, then the language resource under key
    ''' Frequency_ToolTip, whose default is empty text.
    ''' </summary>
    Public ReadOnly Property Frequency_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("Frequency")
            ' The language lookup runs only when the user-defined text is exactly "", which under
            ' the Visual Basic = operator also covers Nothing.
            If sTT = "" Then sTT = XperiosLanguage.GetLanguageString("Frequency_ToolTip", "")


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Formats FromDate with the dd-MMM-yy pattern using CurrentUICulture month names, unless the
    ''' user hook supplies the text.
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted As String
        Get
            Dim sVal As String = ""
            ' When UserGetFormattedValue returns True, its text is returned as given.
            If UserGetFormattedValue("FromDate", sVal) = False Then
                ' A Nothing FromDate leaves the result empty, because the Format call is skipped.
                If FromDate() IsNot Nothing Then sVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
            End If
            Return sVal
        End Get
    End Property
    ''' <summary>
    ''' Nullable start date for the request, held as DateTime?.
    ''' </summary>
    <VSEditor("tblServiceRequest", "FromDate")>
    Public Property FromDate As System.DateTime?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode converts a fixed date string with CType, which parses it using the
                ' current culture.
                Return CType("01-Jan-2000", System.DateTime)
            Else
                If ItemModel IsNot Nothing Then
                    ' The getter returns Nothing when no start date is stored.
                    If ItemModel.FromDate IsNot Nothing Then
                        Return ItemModel.FromDate
                    End If
                End If
            End If
        End Get
        Set(value As System.DateTime?)
            ' Ignored without a model.
            If ItemModel IsNot Nothing Then
                ' The old date, possibly Nothing, is captured for PropertyModified.
                Dim oldValue As System.DateTime? = ItemModel.FromDate
                If ChangePropertyValue(ItemModel.FromDate, value, "FromDate") = True Then
                    ' FromDate_Formatted and FromDate_Visible both derive from the date, so they
                    ' are raised with it.
                    RaisePropertyChanged("FromDate")
                    RaisePropertyChanged("FromDate_Formatted")
                    RaisePropertyChanged("FromDate_Visible")
                End If
                ' The row is marked dirty on every assignment with a model.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the old DateTime? value.
                MyBase.PropertyModified(Of System.DateTime?)("FromDate", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key FromDate, default text "From Date".
    ''' </summary>
    Public ReadOnly Property FromDate_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("FromDate", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Checkbox that toggles between no start date and today's date.
    ''' </summary>
    Public Property FromDate_IsChecked As Boolean
        Get
            ' True while FromDate holds a value.
            Return FromDate() IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The checked state before the change is captured for logging.
            Dim bOldValue As Boolean = FromDate() IsNot Nothing
            If value = False Then
                ' Unchecking clears the date to Nothing.
                FromDate = Nothing
            Else
                ' Date.Now.Date stores today's local date with the time set to midnight.
                FromDate = Date.Now.Date
            End If
            ' Both derived properties are renotified after the date has been set.
            RaisePropertyChanged("FromDate_IsChecked")
            RaisePropertyChanged("FromDate_Visible")
            ' The checkbox change is logged under FromDate_IsChecked.
            MyBase.PropertyModified(Of Boolean)("FromDate_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Under Conditional, View mode hides an unset start date.
    ''' </summary>
    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing in View mode returns False, and a set date returns True.
                            If FromDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is sourced only from UserDefinedToolTip for key FromDate.
    ''' </summary>
    Public ReadOnly Property FromDate_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("FromDate")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Last name string with an attribute MaxLength of 30 that the setter does not enforce.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            ' Design mode returns the same literal as BookerLastName.
            If Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            Else
                ' Without a model the getter returns Nothing.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LastName
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment leaves the stored last name untouched.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The previous last name is captured before the update.
                    Dim oldValue As String = ItemModel.LastName
                    If ChangePropertyValue(ItemModel.LastName, value, "LastName") = True Then
                        ' The value and its View-mode visibility are raised together.
                        RaisePropertyChanged("LastName")
                        RaisePropertyChanged("LastName_Visible")
                    End If
                    ' Each non-Nothing assignment marks the row dirty.
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    ' Logs the previous last name.
                    MyBase.PropertyModified(Of String)("LastName", oldValue, True)

                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Key LastName, default text "Last Name".
    ''' </summary>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("LastName", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' A blank last name is hidden in View mode.
    ''' </summary>
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Blank covers both "" and Nothing here.
                            If LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' The field is always visible outside View mode.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' User-defined tooltip for key LastName, which BookerLastName_ToolTip also reads.
    ''' </summary>
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("LastName")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Integer upper frequency bound. It is stored independently of
    ''' MinimumFrequencyUnit, and neither setter reads the other field.
    ''' </summary>
    <VSEditor("tblProspectusItem", "MaximumFrequencyUnit")>
    Public Property MaximumFrequencyUnit As Integer
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Without a model the getter yields 0, which hides the field in View mode.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.MaximumFrequencyUnit
                End If
            End If
        End Get
        Set(value As Integer)
            ' No model, no write.
            If ItemModel IsNot Nothing Then
                ' The old bound is captured first.
                Dim oldValue As Integer = ItemModel.MaximumFrequencyUnit
                ' Only the value is notified here, even though its View-mode visibility depends on
                ' it being 0.
                If ChangePropertyValue(ItemModel.MaximumFrequencyUnit, value, "MaximumFrequencyUnit") = True Then
                    RaisePropertyChanged("MaximumFrequencyUnit")
                End If
                ' Marks the row dirty on every write with a model.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Integer.
                MyBase.PropertyModified(Of Integer)("MaximumFrequencyUnit", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key MaximumFrequencyUnit, default text "Maximum Frequency Unit".
    ''' </summary>
    Public ReadOnly Property MaximumFrequencyUnit_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("MaximumFrequencyUnit", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("MaximumFrequencyUnit", "Maximum Frequency Unit")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Under Conditional, a zero maximum is hidden in View mode.
    ''' </summary>
    Public ReadOnly Property MaximumFrequencyUnit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MaximumFrequencyUnit")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' For example, 0 returns False and 5 returns True in View mode.
                            If MaximumFrequencyUnit = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Non-View modes always show the field.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Falls back from UserDefinedToolTip to the language resource key
    ''' MaximumFrequencyUnit_ToolTip, whose default is empty text.
    ''' </summary>
    Public ReadOnly Property MaximumFrequencyUnit_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("MaximumFrequencyUnit")
            ' The fallback runs only when no user-defined tooltip text was found.
            If sTT = "" Then sTT = XperiosLanguage.GetLanguageString("MaximumFrequencyUnit_ToolTip", "")


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Integer lower frequency bound, the counterpart of MaximumFrequencyUnit.
    ''' </summary>
    <VSEditor("tblProspectusItem", "MinimumFrequencyUnit")>
    Public Property MinimumFrequencyUnit As Integer
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Without a model the getter yields 0.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.MinimumFrequencyUnit
                End If
            End If
        End Get
        Set(value As Integer)
            ' Skipped when no model is present.
            If ItemModel IsNot Nothing Then
                ' The previous bound is captured for PropertyModified.
                Dim oldValue As Integer = ItemModel.MinimumFrequencyUnit
                ' Only MinimumFrequencyUnit is notified.
                If ChangePropertyValue(ItemModel.MinimumFrequencyUnit, value, "MinimumFrequencyUnit") = True Then
                    RaisePropertyChanged("MinimumFrequencyUnit")
                End If
                ' The dirty flags are set even for an unchanged value.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Integer.
                MyBase.PropertyModified(Of Integer)("MinimumFrequencyUnit", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key MinimumFrequencyUnit, default text "Minimum Frequency Unit".
    ''' </summary>
    Public ReadOnly Property MinimumFrequencyUnit_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("MinimumFrequencyUnit", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("MinimumFrequencyUnit", "Minimum Frequency Unit")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' A zero minimum is hidden in View mode under Conditional.
    ''' </summary>
    Public ReadOnly Property MinimumFrequencyUnit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MinimumFrequencyUnit")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode 0 returns False and 1 returns True.
                            If MinimumFrequencyUnit = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Other modes always display the field.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' User-defined tooltip first, then the language resource key MinimumFrequencyUnit_ToolTip with
    ''' empty text as its default.
    ''' </summary>
    Public ReadOnly Property MinimumFrequencyUnit_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("MinimumFrequencyUnit")
            ' The language lookup is reached only when the user-defined text is blank.
            If sTT = "" Then sTT = XperiosLanguage.GetLanguageString("MinimumFrequencyUnit_ToolTip", "")


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Nullable GUID reference to a prospectus, which may be absent.
    ''' </summary>
    <VSEditor("tblProspectus", "Prospectus")>
    Public Property Prospectus As System.Guid?
        Get
            ' Design mode returns a fixed GUID, so Prospectus_IsChecked reads True in the
            ' designer.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' The getter returns Nothing when no prospectus is linked.
                    If ItemModel.Prospectus IsNot Nothing Then
                        Return ItemModel.Prospectus
                    End If
                End If
            End If
        End Get
        Set(value As System.Guid?)
            ' No model, no update.
            If ItemModel IsNot Nothing Then
                ' The previous link, possibly Nothing, is captured.
                Dim oldValue As System.Guid? = ItemModel.Prospectus
                If ChangePropertyValue(ItemModel.Prospectus, value, "Prospectus") = True Then
                    ' The value and its View-mode visibility are raised together.
                    RaisePropertyChanged("Prospectus")
                    RaisePropertyChanged("Prospectus_Visible")
                End If
                ' The row is marked dirty on every assignment with a model.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the old Guid?.
                MyBase.PropertyModified(Of System.Guid?)("Prospectus", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key Prospectus, default text "Prospectus". ProspectusDsc_Label uses the same default text.
    ''' </summary>
    Public ReadOnly Property Prospectus_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Prospectus", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("Prospectus", "Prospectus")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Checked while a prospectus GUID is stored.
    ''' </summary>
    Public Property Prospectus_IsChecked As Boolean
        Get
            Return Prospectus IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The prior checked state is captured before the branch assignment.
            Dim bOldValue As Boolean = Prospectus IsNot Nothing
            If value = False Then
                Prospectus = Nothing
            Else
                Prospectus = Nothing
            End If
            ' The checkbox and the visibility are renotified after the assignment.
            RaisePropertyChanged("Prospectus_IsChecked")
            RaisePropertyChanged("Prospectus_Visible")
            ' The checkbox change is logged under its own name.
            MyBase.PropertyModified(Of Boolean)("Prospectus_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Under Conditional, View mode hides an unset prospectus.
    ''' </summary>
    Public ReadOnly Property Prospectus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Prospectus")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing in View mode returns False, and a linked prospectus returns
                            ' True.
                            If Prospectus Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is looked up only via UserDefinedToolTip for key Prospectus.
    ''' </summary>
    Public ReadOnly Property Prospectus_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("Prospectus")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Prospectus description, with an attribute MaxLength of 100 that the setter does not enforce.
    ''' </summary>
    <VSEditor("tblProspectus", "ProspectusDsc", MaxLength:=100)>
    Public Property ProspectusDsc As String
        Get
            ' Design mode returns a literal naming the property.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ProspectusDsc Value)"
            Else
                ' Without a model the getter returns Nothing, which counts as blank for
                ' visibility.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ProspectusDsc
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing assignments are ignored.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The old description is captured first.
                    Dim oldValue As String = ItemModel.ProspectusDsc
                    If ChangePropertyValue(ItemModel.ProspectusDsc, value, "ProspectusDsc") = True Then
                        ' The value and its content-dependent visibility are raised together.
                        RaisePropertyChanged("ProspectusDsc")
                        RaisePropertyChanged("ProspectusDsc_Visible")
                    End If
                    ' Each non-Nothing write dirties the row.
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    ' Logs the previous description.
                    MyBase.PropertyModified(Of String)("ProspectusDsc", oldValue, True)

                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ProspectusDsc, falling back to "Prospectus", the same default text as Prospectus_Label.
    ''' </summary>
    Public ReadOnly Property ProspectusDsc_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ProspectusDsc", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ProspectusDsc", "Prospectus")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' A blank prospectus description is hidden in View mode.
    ''' </summary>
    Public ReadOnly Property ProspectusDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' "" or Nothing returns False in View mode, and any text returns True.
                            If ProspectusDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Other view modes always show it.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes only from the user-defined source for key ProspectusDsc.
    ''' </summary>
    Public ReadOnly Property ProspectusDsc_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ProspectusDsc")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable GUID for the prospectus item row.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ProspectusItem")>
    Public Property ProspectusItem As System.Guid
        Get
            ' Design mode returns a fixed GUID literal.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Without a model the getter returns the Guid default.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ProspectusItem
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' Writes are dropped when no model is attached.
            If ItemModel IsNot Nothing Then
                ' The old GUID is captured for PropertyModified.
                Dim oldValue As System.Guid = ItemModel.ProspectusItem
                ' Only ProspectusItem is notified, because its visibility does not depend on the
                ' value.
                If ChangePropertyValue(ItemModel.ProspectusItem, value, "ProspectusItem") = True Then
                    RaisePropertyChanged("ProspectusItem")
                End If
                ' The row is marked dirty even for an unchanged GUID.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Guid.
                MyBase.PropertyModified(Of System.Guid)("ProspectusItem", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ProspectusItem, default text "Prospectus Item".
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ProspectusItem", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Conditional never hides ProspectusItem.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Every view mode falls through to Case Else and shows the field.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is taken only from UserDefinedToolTip for key ProspectusItem.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ProspectusItem")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Integer quantity on the request.
    ''' </summary>
    <VSEditor("tblServiceRequest", "Quantity")>
    Public Property Quantity As Integer
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Without a model the getter yields 0, which hides the field in View mode.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Quantity
                End If
            End If
        End Get
        Set(value As Integer)
            ' No model, so the write is ignored.
            If ItemModel IsNot Nothing Then
                ' The old quantity is captured first.
                Dim oldValue As Integer = ItemModel.Quantity
                ' Only Quantity is raised here, even though its View-mode visibility depends on it
                ' being 0.
                If ChangePropertyValue(ItemModel.Quantity, value, "Quantity") = True Then
                    RaisePropertyChanged("Quantity")
                End If
                ' Every write with a model flags the row as modified.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Integer.
                MyBase.PropertyModified(Of Integer)("Quantity", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key Quantity, default text "Quantity".
    ''' </summary>
    Public ReadOnly Property Quantity_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Quantity", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Under Conditional, a zero quantity is hidden in View mode.
    ''' </summary>
    Public ReadOnly Property Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Quantity")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' For example, 0 in View mode returns False and 3 returns True.
                            If Quantity = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside View mode the quantity always shows.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes only from UserDefinedToolTip for key Quantity.
    ''' </summary>
    Public ReadOnly Property Quantity_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("Quantity")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable GUID of the service request this row represents. It can be reassigned through
    ''' the same setter path as any other field.
    ''' </summary>
    <VSEditor("tblServiceRequest", "ServiceRequest")>
    Public Property ServiceRequest As System.Guid
        Get
            ' Design mode returns a fixed GUID literal.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With no model the getter returns the Guid default.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ServiceRequest
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' Dropped when no model is present.
            If ItemModel IsNot Nothing Then
                ' The previous GUID is captured for PropertyModified.
                Dim oldValue As System.Guid = ItemModel.ServiceRequest
                ' Only ServiceRequest itself is notified.
                If ChangePropertyValue(ItemModel.ServiceRequest, value, "ServiceRequest") = True Then
                    RaisePropertyChanged("ServiceRequest")
                End If
                ' Marks the row dirty on every assignment with a model.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Guid.
                MyBase.PropertyModified(Of System.Guid)("ServiceRequest", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ServiceRequest, default text "Service Request".
    ''' </summary>
    Public ReadOnly Property ServiceRequest_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ServiceRequest", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ServiceRequest", "Service Request")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Conditional never hides ServiceRequest.
    ''' </summary>
    Public ReadOnly Property ServiceRequest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceRequest")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' All view modes reach Case Else and show the field.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is looked up only under key ServiceRequest.
    ''' </summary>
    Public ReadOnly Property ServiceRequest_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ServiceRequest")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable GUID of the service type.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceType")>
    Public Property ServiceType As System.Guid
        Get
            ' Design mode returns a fixed GUID literal.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Without a model the getter returns the Guid default.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ServiceType
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' No write happens without a model.
            If ItemModel IsNot Nothing Then
                ' The old type GUID is captured first.
                Dim oldValue As System.Guid = ItemModel.ServiceType
                ' Only ServiceType is notified.
                If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") = True Then
                    RaisePropertyChanged("ServiceType")
                End If
                ' The dirty flags are set on every write with a model.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Guid.
                MyBase.PropertyModified(Of System.Guid)("ServiceType", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key ServiceType, default text "Service Type".
    ''' </summary>
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ServiceType", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Conditional always shows ServiceType.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' No ViewMode cases are listed, so Case Else always returns True.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' User-defined tooltip first, then the language resource key ServiceType_ToolTip, whose
    ''' default is empty text.
    ''' </summary>
    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("ServiceType")
            ' Reached only when UserDefinedToolTip returned blank text.
            If sTT = "" Then sTT = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "")


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Start-date option held as a Byte, limited to 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public Property StartDateOption As Byte
        Get
            ' Design mode returns 1.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Without a model the getter returns 0.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.StartDateOption
                End If
            End If
        End Get
        Set(value As Byte)
            ' Ignored when no model exists.
            If ItemModel IsNot Nothing Then
                ' The old option value is captured first.
                Dim oldValue As Byte = ItemModel.StartDateOption
                ' Only the value is notified, because the option never affects its own visibility.
                If ChangePropertyValue(ItemModel.StartDateOption, value, "StartDateOption") = True Then
                    RaisePropertyChanged("StartDateOption")
                End If
                ' Marks the row dirty on every write with a model.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Byte.
                MyBase.PropertyModified(Of Byte)("StartDateOption", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key StartDateOption, default text "Start Date Option".
    ''' </summary>
    Public ReadOnly Property StartDateOption_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("StartDateOption", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Conditional never hides the start-date option, even at 0.
    ''' </summary>
    Public ReadOnly Property StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateOption")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Every view mode shows the field.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes only from UserDefinedToolTip for key StartDateOption.
    ''' </summary>
    Public ReadOnly Property StartDateOption_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("StartDateOption")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Nullable GUID of the teacher, which may be unassigned.
    ''' </summary>
    <VSEditor("tblProspectusItem", "TeacherID")>
    Public Property TeacherID As System.Guid?
        Get
            ' Design mode returns a fixed GUID, so TeacherID_IsChecked reads True in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' The getter returns Nothing when no teacher is set.
                    If ItemModel.TeacherID IsNot Nothing Then
                        Return ItemModel.TeacherID
                    End If
                End If
            End If
        End Get
        Set(value As System.Guid?)
            ' No model, no update.
            If ItemModel IsNot Nothing Then
                ' The previous teacher GUID, possibly Nothing, is captured.
                Dim oldValue As System.Guid? = ItemModel.TeacherID
                If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") = True Then
                    ' The value and its View-mode visibility are raised together.
                    RaisePropertyChanged("TeacherID")
                    RaisePropertyChanged("TeacherID_Visible")
                End If
                ' Every assignment with a model dirties the row.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the old Guid?.
                MyBase.PropertyModified(Of System.Guid?)("TeacherID", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key TeacherID, default text "Teacher ID".
    ''' </summary>
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("TeacherID", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Checked while a teacher GUID is stored.
    ''' </summary>
    Public Property TeacherID_IsChecked As Boolean
        Get
            Return TeacherID IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The checked state before the change is captured for logging.
            Dim bOldValue As Boolean = TeacherID IsNot Nothing
            If value = False Then
                TeacherID = Nothing
            Else
                TeacherID = Nothing
            End If
            ' The checkbox and the visibility are renotified after the assignment.
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            ' Recorded under TeacherID_IsChecked.
            MyBase.PropertyModified(Of Boolean)("TeacherID_IsChecked", bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Under Conditional, View mode hides an unassigned teacher.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing in View mode returns False, and a set teacher returns True.
                            If TeacherID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is taken only from UserDefinedToolTip for key TeacherID.
    ''' </summary>
    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("TeacherID")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' First of six Boolean term flags, TermRequired1 to TermRequired6, which share identical
    ''' logic.
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired1")>
    Public Property TermRequired1 As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' CType(0, Boolean) is False, so in design mode every term flag reads unchecked.
                Return CType(0, Boolean)
            Else
                If ItemModel IsNot Nothing Then
                    ' Without a model the getter returns the Boolean default of False.
                    Return ItemModel.TermRequired1
                End If
            End If
        End Get
        Set(value As Boolean)
            ' Ignored when no model exists.
            If ItemModel IsNot Nothing Then
                ' The old flag is captured first.
                Dim oldValue As Boolean = ItemModel.TermRequired1
                ' Only the flag itself is notified, because its visibility does not depend on it.
                If ChangePropertyValue(ItemModel.TermRequired1, value, "TermRequired1") = True Then
                    RaisePropertyChanged("TermRequired1")
                End If
                ' Marks the row dirty even when the flag is re-set to the same value.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Boolean.
                MyBase.PropertyModified(Of Boolean)("TermRequired1", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key TermRequired1, default text "Term Required 1".
    ''' </summary>
    Public ReadOnly Property TermRequired1_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("TermRequired1", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("TermRequired1", "Term Required 1")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Term flags stay visible under Conditional in every view mode.
    ''' </summary>
    Public ReadOnly Property TermRequired1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermRequired1")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' No ViewMode case is listed, so the field always shows under Conditional.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes only from UserDefinedToolTip for key TermRequired1.
    ''' </summary>
    Public ReadOnly Property TermRequired1_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("TermRequired1")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Second term flag, with the same pattern as TermRequired1.
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired2")>
    Public Property TermRequired2 As Boolean
        Get
            ' Design mode returns False.
            If Bootstrapper.IsDesignMode = True Then
                Return CType(0, Boolean)
            Else
                ' Without a model the getter returns False.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TermRequired2
                End If
            End If
        End Get
        Set(value As Boolean)
            ' No model, no write.
            If ItemModel IsNot Nothing Then
                ' The old flag is captured for PropertyModified.
                Dim oldValue As Boolean = ItemModel.TermRequired2
                ' Only TermRequired2 is notified.
                If ChangePropertyValue(ItemModel.TermRequired2, value, "TermRequired2") = True Then
                    RaisePropertyChanged("TermRequired2")
                End If
                ' Every write with a model flags the row as modified.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Boolean.
                MyBase.PropertyModified(Of Boolean)("TermRequired2", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key TermRequired2, default text "Term Required 2".
    ''' </summary>
    Public ReadOnly Property TermRequired2_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("TermRequired2", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("TermRequired2", "Term Required 2")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Visible under Visible and under Conditional.
    ''' </summary>
    Public ReadOnly Property TermRequired2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermRequired2")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' All view modes reach Case Else and return True.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is looked up only under key TermRequired2.
    ''' </summary>
    Public ReadOnly Property TermRequired2_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("TermRequired2")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Third term flag.
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired3")>
    Public Property TermRequired3 As Boolean
        Get
            ' Design mode returns False.
            If Bootstrapper.IsDesignMode = True Then
                Return CType(0, Boolean)
            Else
                ' Without a model the getter returns False.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TermRequired3
                End If
            End If
        End Get
        Set(value As Boolean)
            ' Writes without a model are dropped.
            If ItemModel IsNot Nothing Then
                ' The old flag is captured first.
                Dim oldValue As Boolean = ItemModel.TermRequired3
                ' Notifies only TermRequired3.
                If ChangePropertyValue(ItemModel.TermRequired3, value, "TermRequired3") = True Then
                    RaisePropertyChanged("TermRequired3")
                End If
                ' Marks the row dirty on every assignment with a model.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Boolean.
                MyBase.PropertyModified(Of Boolean)("TermRequired3", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key TermRequired3, default text "Term Required 3".
    ''' </summary>
    Public ReadOnly Property TermRequired3_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("TermRequired3", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("TermRequired3", "Term Required 3")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Conditional never hides this flag.
    ''' </summary>
    Public ReadOnly Property TermRequired3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermRequired3")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Every view mode shows the field.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is taken only from UserDefinedToolTip for key TermRequired3.
    ''' </summary>
    Public ReadOnly Property TermRequired3_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("TermRequired3")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Fourth term flag.
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired4")>
    Public Property TermRequired4 As Boolean
        Get
            ' Design mode returns False.
            If Bootstrapper.IsDesignMode = True Then
                Return CType(0, Boolean)
            Else
                ' Without a model the getter returns False.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TermRequired4
                End If
            End If
        End Get
        Set(value As Boolean)
            ' Skipped without a model.
            If ItemModel IsNot Nothing Then
                ' The previous flag is captured for PropertyModified.
                Dim oldValue As Boolean = ItemModel.TermRequired4
                ' Only the flag is raised.
                If ChangePropertyValue(ItemModel.TermRequired4, value, "TermRequired4") = True Then
                    RaisePropertyChanged("TermRequired4")
                End If
                ' The dirty flags are set even for an unchanged value.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Boolean.
                MyBase.PropertyModified(Of Boolean)("TermRequired4", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key TermRequired4, default text "Term Required 4".
    ''' </summary>
    Public ReadOnly Property TermRequired4_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("TermRequired4", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("TermRequired4", "Term Required 4")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Always visible under Conditional.
    ''' </summary>
    Public ReadOnly Property TermRequired4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermRequired4")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Case Else covers every view mode.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes only from the user-defined source for key TermRequired4.
    ''' </summary>
    Public ReadOnly Property TermRequired4_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("TermRequired4")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Fifth term flag.
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired5")>
    Public Property TermRequired5 As Boolean
        Get
            ' Design mode returns False.
            If Bootstrapper.IsDesignMode = True Then
                Return CType(0, Boolean)
            Else
                ' Without a model the getter returns False.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TermRequired5
                End If
            End If
        End Get
        Set(value As Boolean)
            ' No model, no write.
            If ItemModel IsNot Nothing Then
                ' The old flag is captured first.
                Dim oldValue As Boolean = ItemModel.TermRequired5
                ' Notifies only TermRequired5.
                If ChangePropertyValue(ItemModel.TermRequired5, value, "TermRequired5") = True Then
                    RaisePropertyChanged("TermRequired5")
                End If
                ' Every assignment with a model dirties the row.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Boolean.
                MyBase.PropertyModified(Of Boolean)("TermRequired5", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key TermRequired5, default text "Term Required 5".
    ''' </summary>
    Public ReadOnly Property TermRequired5_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("TermRequired5", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("TermRequired5", "Term Required 5")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Visible in all view modes under Conditional.
    ''' </summary>
    Public ReadOnly Property TermRequired5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermRequired5")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' There are no mode-specific cases, so the field always shows.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is looked up only under key TermRequired5.
    ''' </summary>
    Public ReadOnly Property TermRequired5_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("TermRequired5")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Sixth and last term flag.
    ''' </summary>
    <VSEditor("tblServiceRequest", "TermRequired6")>
    Public Property TermRequired6 As Boolean
        Get
            ' Design mode returns False.
            If Bootstrapper.IsDesignMode = True Then
                Return CType(0, Boolean)
            Else
                ' Without a model the getter returns False.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TermRequired6
                End If
            End If
        End Get
        Set(value As Boolean)
            ' Writes are ignored without a model.
            If ItemModel IsNot Nothing Then
                ' The previous flag is captured for PropertyModified.
                Dim oldValue As Boolean = ItemModel.TermRequired6
                ' Only TermRequired6 is notified.
                If ChangePropertyValue(ItemModel.TermRequired6, value, "TermRequired6") = True Then
                    RaisePropertyChanged("TermRequired6")
                End If
                ' Marks the row dirty on every write with a model.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Logs the previous Boolean.
                MyBase.PropertyModified(Of Boolean)("TermRequired6", oldValue, True)

            End If
        End Set
    End Property
    ''' <summary>
    ''' Key TermRequired6, default text "Term Required 6".
    ''' </summary>
    Public ReadOnly Property TermRequired6_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("TermRequired6", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("TermRequired6", "Term Required 6")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' Conditional always shows this flag.
    ''' </summary>
    Public ReadOnly Property TermRequired6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermRequired6")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Every view mode reaches Case Else.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes only from UserDefinedToolTip for key TermRequired6.
    ''' </summary>
    Public ReadOnly Property TermRequired6_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("TermRequired6")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Title text with an attribute MaxLength of 200 that the setter does not enforce.
    ''' </summary>
    <VSEditor("", "Title", MaxLength:=200)>
    Public Property Title As String
        Get
            ' Design mode returns a literal naming the property.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Title Value)"
            Else
                ' Without a model the getter returns Nothing, which counts as blank for
                ' visibility.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Title
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing assignments leave the stored title unchanged.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The old title is captured first.
                    Dim oldValue As String = ItemModel.Title
                    If ChangePropertyValue(ItemModel.Title, value, "Title") = True Then
                        ' The value and its content-dependent visibility are raised together.
                        RaisePropertyChanged("Title")
                        RaisePropertyChanged("Title_Visible")
                    End If
                    ' Each non-Nothing write marks the row dirty.
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    ' Logs the previous title.
                    MyBase.PropertyModified(Of String)("Title", oldValue, True)

                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Key Title, default text "Title".
    ''' </summary>
    Public ReadOnly Property Title_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Title", sDsc) = False Then sDsc = XperiosLanguage.GetLanguageString("Title", "Title")
            Return sDsc

        End Get

    End Property
    ''' <summary>
    ''' A blank title is hidden in View mode.
    ''' </summary>
    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' "" or Nothing in View mode returns False, and any text returns True.
                            If Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Other modes always show the title.
                        Case Else
                            Return True

                    End Select
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip is taken only from the user-defined source for key Title.
    ''' </summary>
    Public ReadOnly Property Title_ToolTip As String
        Get
            Dim sTT As String = UserDefinedToolTip("Title")
            If sTT = "" Then sTT = ""


            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Exposes the updateable parent by delegating to the parent collection. It returns Nothing
    ''' when the item has no collection, as in design mode, instead of throwing.
    ''' </summary>
    Public Overrides ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            ' This check is needed because ParentCollection is Nothing whenever the constructor
            ' skipped linking the collection.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property
    ''' <summary>
    ''' Exposes the container parent through the parent collection in the same way, returning
    ''' Nothing when no collection is linked.
    ''' </summary>
    Public Overrides ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            ' The same Nothing guard as ParentUpdateableViewModel, for the same reason.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds an item for the given collection and optionally adds it to that collection's VmList.
    ''' The model is not supplied here and must be assigned through ItemModel before any field is
    ''' read or written.
    ''' </summary>
    Public Sub New(ParentCollection As ServiceRequest_SelectWaitingBySchoolViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' Outside design mode the collection link is established first, because the typed
        ' ParentCollection used on the Attach line casts ParentListCollection. In design mode no
        ' link is made and Attached keeps its default.
        If Bootstrapper.IsDesignMode = False Then
            ' Must precede the VmList.Add call below, otherwise Me.ParentCollection would be
            ' Nothing there.
            MyBase.ParentListCollection = ParentCollection
            ' This flag also governs every setter's choice to mark the parent collection modified.
            Me.Attached = Attach
            ' With Attach False the item knows its collection but is not listed in it, so it stays
            ' out of VmList and leaves the collection's Modified flag alone.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is set before InitialiseViewModel, so base initialisation can see the item
        ' type text.
        ItemTypeDsc = "ServiceRequest_SelectWaitingBySchools"
        ' Runs in both design and run-time mode, after the collection link and item type are in
        ' place.
        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Shared factory for design surfaces. Each read builds a new collection, a new attached view
    ''' model and a new empty model, so no instance is shared between reads.
    ''' </summary>
    Public Shared ReadOnly Property ServiceRequest_SelectWaitingBySchoolViewModel_DesignMode As ServiceRequest_SelectWaitingBySchoolViewModel
        Get
            ' Attach is True. When IsDesignMode is False at the time of the call, the constructor
            ' adds the new item to the new collection's VmList.
            Dim oVM As ServiceRequest_SelectWaitingBySchoolViewModel = New ServiceRequest_SelectWaitingBySchoolViewModel(New ServiceRequest_SelectWaitingBySchoolViewModelCollection(), True)
            Dim oM As ServiceRequest_SelectWaitingBySchoolModel = New ServiceRequest_SelectWaitingBySchoolModel
            ' The empty model is assigned through ItemModelBase, so ItemModel is no longer Nothing
            ' and getters read from it whenever IsDesignMode is False.
            oVM.ItemModelBase = oM
            Return oVM
        End Get
    End Property
End Class
