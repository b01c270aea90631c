' Wraps one row of a task-result breakdown as a bindable list item, exposing LessonCount and
' TaskResultDsc together with a label, a visibility rule and a tooltip for each. The property
' setters write through to the shared ItemModel, then flag the model, the owning collection (only
' when attached) and this viewmodel as modified and report the old value to PropertyModified. The
' constructor wires the item to its collection and, when attached, inserts it into the
' collection's VmList, which is how the collection's Add and LoadListAsync populate their list. In
' design mode the getters return placeholder values instead of reading the model.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel

Public Class Diary_SelectTaskResultBreakdownByActivityPlanYearViewModel : Inherits ListItemBaseViewModel

#Region " ParentCollection Property - Shortcut Property "

    ''' <summary>
    ''' Gets a reference to the Parent's collection viewmodel.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As Diary_SelectTaskResultBreakdownByActivityPlanYearViewModelCollection
        Get
            ' Returns the base ParentListCollection as the typed collection; it stays Nothing for
            ' instances built in design mode, because the constructor skips that assignment.
            Return ParentListCollection
        End Get
    End Property

#End Region

#Region " ItemModel Property - Abstracted to Self Aware Type "

    ''' <summary>
    ''' Gets or sets (as a self awareness type) the ItemModel for the viewmodel.
    ''' </summary>
    Public Shadows Property ItemModel As Diary_SelectTaskResultBreakdownByActivityPlanYearModel
        Get
            ' ItemModelBase is the single storage for the model, so this typed view and the base
            ' class always see the same object.
            Return ItemModelBase
        End Get
        Set(value As Diary_SelectTaskResultBreakdownByActivityPlanYearModel)
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region " LessonCount Property "

    ''' <summary>
    ''' Gets or sets the LessonCount value for the current model.
    ''' </summary>
    ''' <value>Int</value>
    <VSEditorAttribute("", "LessonCount")>
    Public Property LessonCount As Integer?
        Get
            ' Design-time placeholder so bound views show a number without a model.
            If Bootstrapper.IsDesignMode Then Return 1
            ' With no model attached the getter yields Nothing rather than failing.
            If ItemModel IsNot Nothing Then Return If(ItemModel.LessonCount.HasValue, ItemModel.LessonCount, Nothing) Else Return Nothing

        End Get
        Set(Value As Integer?)
            ' Without a model the setter does nothing at all, so no modified flags or
            ' notifications are raised.
            If ItemModel Is Nothing Then Exit Property
            ' Captured before ChangePropertyValue so PropertyModified receives the value as it was
            ' before the write.
            Dim OldValue = ItemModel.LessonCount
            ' Change notifications fire only when ChangePropertyValue returns True;
            ' LessonCount_Visible is refreshed too because its result depends on this value.
            If ChangePropertyValue(ItemModel.LessonCount, Value, "LessonCount") Then
                RaisePropertyChanged("LessonCount")
                RaisePropertyChanged("LessonCount_Visible")
            End If

            ' These flags are set even when ChangePropertyValue reported no change, in this order:
            ' model, collection, then this viewmodel.
            ItemModel.MarkAsModified()
            ' The Attached guard keeps an unattached item from marking a collection it never
            ' joined.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("LessonCount", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the LessonCount label.
    ''' </summary>
    Public ReadOnly Property LessonCount_Label As String
        Get
            Dim retval As String = ""
            ' Falls back to the language string, defaulting to "Lesson Count", when
            ' UserGetLabelDsc returns False.
            If Not UserGetLabelDsc("LessonCount", retval) Then retval = XperiosLanguage.GetLanguageString("LessonCount", "Lesson Count")
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the LessonCount IsChecked value for the current model. (If nullable is checked.)
    ''' </summary>
    ''' <value>Int</value>
    Public Property LessonCount_IsChecked As Boolean
        Get
            ' The checkbox state is derived purely from whether LessonCount holds a value; nothing
            ' else stores it.
            Return LessonCount.HasValue
        End Get
        Set(Value As Boolean)
            Dim OldValue = LessonCount.HasValue

            ' Only unchecking acts, by clearing the value through the LessonCount setter, which
            ' also raises the modified flags. Checking with no value assigns nothing, so the
            ' getter still returns False until a count is entered.
            If Not Value Then
                LessonCount = Nothing
            End If

            RaisePropertyChanged("LessonCount_IsChecked")
            RaisePropertyChanged("LessonCount_Visible")
            ' OldValue here is the previous HasValue, not the count itself.
            PropertyModified("LessonCount_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Cause the value to be visible.
    ''' </summary>
    Public ReadOnly Property LessonCount_Visible As Boolean
        Get
            ' VisibleAlways and VisibleDefault show the field, VisibleIndeterminate hides it only
            ' in Display mode based on the value, and any other result hides it.
            Select Case UserCodeCheckVisibility("LessonCount")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIndeterminate
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If LessonCount = False Then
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
    ''' Return a standard tooltip, or if none defined, return a general help text.
    ''' </summary>
    Public ReadOnly Property LessonCount_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("LessonCount")
            ' Without a user-defined tooltip a generic prompt is returned.
            If ToolTip = "" Then ToolTip = "Enter LessonCount"
            Return ToolTip
        End Get
    End Property
#End Region

#Region " TaskResultDsc Property "

    ''' <summary>
    ''' Gets or sets the TaskResultDsc value for the current model.
    ''' </summary>
    ''' <value>String</value>
    <VSEditorAttribute("tblTaskResult", "TaskResultDsc", MaxLength:=30)>
    Public Property TaskResultDsc As String
        Get
            ' Design-time placeholder text for the designer.
            If Bootstrapper.IsDesignMode Then Return "(TaskResultDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.TaskResultDsc Else Return Nothing
        End Get
        Set(Value As String)
            ' Assigning Nothing is ignored and leaves the old text and all flags untouched, so the
            ' description cannot be cleared to Nothing through this setter; an empty string is
            ' accepted.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue = ItemModel.TaskResultDsc
            If ChangePropertyValue(ItemModel.TaskResultDsc, Value, "TaskResultDsc") Then
                RaisePropertyChanged("TaskResultDsc")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TaskResultDsc", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the TaskResultDsc label.
    ''' </summary>
    Public ReadOnly Property TaskResultDsc_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("TaskResultDsc", retval) Then retval = XperiosLanguage.GetLanguageString("TaskResultDsc", "Task Result")
            Return retval
        End Get
    End Property


    ''' <summary>
    ''' Cause the value to be visible.
    ''' </summary>
    Public ReadOnly Property TaskResultDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResultDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIndeterminate
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In VB, Nothing compares equal to "", so a missing description is also
                        ' hidden in Display mode.
                        If TaskResultDsc = "" Then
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
    ''' Return a standard tooltip, or if none defined, return a general help text.
    ''' </summary>
    Public ReadOnly Property TaskResultDsc_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("TaskResultDsc")
            If ToolTip = "" Then ToolTip = "Enter TaskResultDsc"
            Return ToolTip
        End Get
    End Property
#End Region

#Region " Parent Formatting Properties - Shortcuts to Parent Collection's Parent values "

    ''' <summary>
    ''' Gets a reference to the parent's parentupdateableviewmodel.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing when there is no parent collection, as for design-mode instances.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Gets a reference to the parent's parentcontainerviewmodel.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Instantiates a new base viewmodel which connects to the Diary_SelectTaskResultBreakdownByActivityPlanYear database table. (Use to create a new record).
    ''' </summary>
    Public Sub New(ParentCollection As Diary_SelectTaskResultBreakdownByActivityPlanYearViewModelCollection, Attach As Boolean)

        ' In design mode the item is left unwired: no parent, not attached, not added to any list;
        ' the type description and initialisation still run.
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            Attached = Attach
            ' Adding here means constructing an attached item is enough to place it in the
            ' collection; the collection's Add and LoadListAsync rely on this.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ItemTypeDsc = "Diary_SelectTaskResultBreakdownByActivityPlanYears"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

#Region " Design Mode Support "

    Public Shared ReadOnly Property Diary_SelectTaskResultBreakdownByActivityPlanYearViewModel_DesignMode As Diary_SelectTaskResultBreakdownByActivityPlanYearViewModel
        Get

            ' The Attach argument only takes effect outside design mode, so this designer instance
            ' is normally not added to the new collection.
            Dim vm As New Diary_SelectTaskResultBreakdownByActivityPlanYearViewModel(New Diary_SelectTaskResultBreakdownByActivityPlanYearViewModelCollection, True)
            Dim model As New Diary_SelectTaskResultBreakdownByActivityPlanYearModel
            ' An empty model is set directly on ItemModelBase, so the model-backed getters have an
            ' object to read.
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property

#End Region

End Class
