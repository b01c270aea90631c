' Wraps one row of the yearly activity-plan statistics model for data binding. It exposes six
' nullable integer counts for attendance and sessions, and each count has its own label, checkbox,
' visibility and tooltip properties. Each count is read through ItemModel, which casts the base
' class's ItemModelBase. Every write takes the same path: ChangePropertyValue, then change
' notifications, then MarkAsModified on the model, the Modified flags on this item and, when
' attached, on the parent collection, and finally PropertyModified. Labels, visibility and
' tooltips first ask the base class's user hooks and fall back to built-in defaults. The
' constructor wires the parent collection before initialisation, and a shared design-mode instance
' supplies a blank model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Partial Public Class Diary_SelectStatsByActivityPlanYearViewModel
   Inherits ListItemBaseViewModel
   ''' <summary>
   ''' Typed view of the base class's ParentListCollection. It stays Nothing for items built in
   ''' design mode, because the constructor assigns the parent only outside design mode.
   ''' </summary>
   Public ReadOnly Property ParentCollection As Diary_SelectStatsByActivityPlanYearViewModelCollection
      Get
         Return ParentListCollection
      End Get
   End Property
   Public Property ItemModel As Tortenix.Xperios.Models.Diary_SelectStatsByActivityPlanYearModel
      Get
         ' DirectCast throws InvalidCastException if ItemModelBase holds a different model type.
         ' Nothing passes through, and every count getter and setter tests for that case.
         Return DirectCast(ItemModelBase, Tortenix.Xperios.Models.Diary_SelectStatsByActivityPlanYearModel)
      End Get
      Set(value As Tortenix.Xperios.Models.Diary_SelectStatsByActivityPlanYearModel)
         ItemModelBase = value
      End Set
   End Property
   <VSEditor("", "ActualAttendance")>
   Public Property ActualAttendance() As Integer?
      Get
         ' In the designer every count reads as 1 whatever the model holds, so bound controls show
         ' sample content.
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            ' With no model the getter yields Nothing rather than throwing. The inner Is Nothing
            ' test returns the same empty value the model already holds, so both branches agree.
            If ItemModel IsNot Nothing Then
                        If ItemModel.ActualAttendance Is Nothing Then
                            Return Nothing
                        Else
                            Return ItemModel.ActualAttendance
                        End If
            Else
                    Return Nothing
            End If
         End If
      End Get
      Set(value As Integer?)
         ' With no model the assignment is dropped silently: no notification, no dirty flags and
         ' no PropertyModified call.
         If ItemModel IsNot Nothing Then
            Dim OldValue As Integer?
            ' Captured before ChangePropertyValue runs, so PropertyModified below can report the
            ' value that was replaced.
            OldValue = ItemModel.ActualAttendance
            ' Notifications are raised only when ChangePropertyValue reports a change. They
            ' include the _Visible property, because its Detail-mode answer depends on whether the
            ' value is zero.
            If ChangePropertyValue(ItemModel.ActualAttendance, value, "ActualAttendance") Then
               RaisePropertyChanged("ActualAttendance")
               RaisePropertyChanged("ActualAttendance_Visible")
            End If
            ' The dirty flags from here down are set on every assignment, even an unchanged one.
            ' For example, writing 3 over 3 still marks the model, this item and, if attached, the
            ' collection as modified.
            ItemModel.MarkAsModified()
            ' A detached item was never added to the collection's VmList, so it leaves the
            ' collection's Modified flag alone.
            If Attached Then
               ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ActualAttendance", OldValue, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ActualAttendance_Label As String
      Get
         Dim LabelValue As String = ""
         ' When UserGetLabelDsc reports a user label, whatever it left in LabelValue is returned.
         ' Otherwise the language table is asked for the key, with the English caption as the
         ' fallback.
         If UserGetLabelDsc("ActualAttendance", LabelValue) = False Then
            LabelValue = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ActualAttendance", "Actual Attendance")
         End If
         Return LabelValue
      End Get
   End Property
    Public Property ActualAttendance_IsChecked As Boolean
        Get
            ' Checked means the count holds any value, including 0. Only Nothing reads as
            ' unchecked.
            Return ActualAttendance.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ActualAttendance.HasValue
            ' Unchecking clears the count through the property setter, so the whole modified path
            ' above runs. Checking leaves the value untouched, so a count that is Nothing still
            ' reads back as unchecked until a number is entered.
            If Not value Then
                ActualAttendance = Nothing
            End If
            RaisePropertyChanged("ActualAttendance_IsChecked")
            RaisePropertyChanged("ActualAttendance_Visible")
            ' Reports the previous HasValue. For example, unchecking a field that holds 12 reports
            ' True as the old value.
            PropertyModified("ActualAttendance_IsChecked", OldValue, True)
        End Set
    End Property
   Public ReadOnly Property ActualAttendance_Visible As Boolean
      Get
         Dim VisibleResult As Boolean = True
         ' Base-class user code decides first, and the zero rule applies only when it answers
         ' Default.
         Select Case UserCodeCheckVisibility("ActualAttendance")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               VisibleResult = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
               ' Readonly still counts as visible here; this property says nothing about whether
               ' the field can be edited.
               VisibleResult = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                    ' In Detail view a zero count is hidden: 0 gives False and 4 gives True. A
                    ' count of Nothing makes the comparison Nothing, which If treats as not true,
                    ' so an empty field stays visible.
                    If ActualAttendance = 0 Then
                        VisibleResult = False
                    Else
                        VisibleResult = True
                    End If
                Else
                    VisibleResult = True
                End If
            ' Any visibility value other than the three handled above hides the field.
            Case Else
               VisibleResult = False
         End Select
         Return VisibleResult
      End Get
   End Property
   Public ReadOnly Property ActualAttendance_ToolTip As String
      Get
         Dim ToolTipText = Me.UserDefinedToolTip("ActualAttendance")
         ' An empty user tooltip falls back to a prompt built from the raw property name, not from
         ' the localised label.
         If ToolTipText = "" Then
            ToolTipText = "Enter ActualAttendance"
         End If
         Return ToolTipText
      End Get
   End Property
   <VSEditor("", "DeliveredSessionCount")>
   Public Property DeliveredSessionCount() As Integer?
      Get
         ' Same design-time sample of 1 as the other counts; real values appear only at run time.
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            If ItemModel IsNot Nothing Then
                        If ItemModel.DeliveredSessionCount Is Nothing Then
                            Return Nothing
                        Else
                            Return ItemModel.DeliveredSessionCount
                        End If
            Else
                    Return Nothing
            End If
         End If
      End Get
      Set(value As Integer?)
         If ItemModel IsNot Nothing Then
            Dim OldValue As Integer?
            OldValue = ItemModel.DeliveredSessionCount
            ' For example, changing 8 to 9 raises DeliveredSessionCount and
            ' DeliveredSessionCount_Visible. Whether 9 over 9 counts as a change is left to
            ' ChangePropertyValue.
            If ChangePropertyValue(ItemModel.DeliveredSessionCount, value, "DeliveredSessionCount") Then
               RaisePropertyChanged("DeliveredSessionCount")
               RaisePropertyChanged("DeliveredSessionCount_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ' ParentCollection is used here without a null check, so Attached must be True only
               ' when the constructor assigned a parent collection.
               ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("DeliveredSessionCount", OldValue, True)
         End If
      End Set
   End Property
   Public ReadOnly Property DeliveredSessionCount_Label As String
      Get
         Dim LabelValue As String = ""
         If UserGetLabelDsc("DeliveredSessionCount", LabelValue) = False Then
            LabelValue = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("DeliveredSessionCount", "Delivered Session Count")
         End If
         Return LabelValue
      End Get
   End Property
    Public Property DeliveredSessionCount_IsChecked As Boolean
        Get
            ' A delivered count of 0 still reads as checked; only Nothing unchecks.
            Return DeliveredSessionCount.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = DeliveredSessionCount.HasValue
            If Not value Then
                DeliveredSessionCount = Nothing
            End If
            RaisePropertyChanged("DeliveredSessionCount_IsChecked")
            RaisePropertyChanged("DeliveredSessionCount_Visible")
            PropertyModified("DeliveredSessionCount_IsChecked", OldValue, True)
        End Set
    End Property
   Public ReadOnly Property DeliveredSessionCount_Visible As Boolean
      Get
         Dim VisibleResult As Boolean = True
         Select Case UserCodeCheckVisibility("DeliveredSessionCount")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               VisibleResult = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
               VisibleResult = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                    ' Detail-mode example: 0 delivered sessions hides the field and 7 shows it. In
                    ' any other view mode the field shows whatever the value is.
                    If DeliveredSessionCount = 0 Then
                        VisibleResult = False
                    Else
                        VisibleResult = True
                    End If
                Else
                    VisibleResult = True
                End If
            Case Else
               VisibleResult = False
         End Select
         Return VisibleResult
      End Get
   End Property
   Public ReadOnly Property DeliveredSessionCount_ToolTip As String
      Get
         Dim ToolTipText = Me.UserDefinedToolTip("DeliveredSessionCount")
         If ToolTipText = "" Then
            ToolTipText = "Enter DeliveredSessionCount"
         End If
         Return ToolTipText
      End Get
   End Property
   <VSEditor("", "ExpectedAttendance")>
   Public Property ExpectedAttendance() As Integer?
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            If ItemModel IsNot Nothing Then
                        If ItemModel.ExpectedAttendance Is Nothing Then
                            Return Nothing
                        Else
                            ' The getter reads straight from the model each time, so this view
                            ' model keeps no separate copy of the count.
                            Return ItemModel.ExpectedAttendance
                        End If
            Else
                    Return Nothing
            End If
         End If
      End Get
      Set(value As Integer?)
         If ItemModel IsNot Nothing Then
            Dim OldValue As Integer?
            OldValue = ItemModel.ExpectedAttendance
            If ChangePropertyValue(ItemModel.ExpectedAttendance, value, "ExpectedAttendance") Then
               RaisePropertyChanged("ExpectedAttendance")
               RaisePropertyChanged("ExpectedAttendance_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Modified = True
            ' PropertyModified receives the key, the value from before the change and True, the
            ' same argument pattern every count setter in this class uses.
            PropertyModified("ExpectedAttendance", OldValue, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ExpectedAttendance_Label As String
      Get
         Dim LabelValue As String = ""
         If UserGetLabelDsc("ExpectedAttendance", LabelValue) = False Then
            ' The default caption is "Expected Attendance"; a user label or a language entry for
            ' the key overrides it.
            LabelValue = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ExpectedAttendance", "Expected Attendance")
         End If
         Return LabelValue
      End Get
   End Property
    Public Property ExpectedAttendance_IsChecked As Boolean
        Get
            Return ExpectedAttendance.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ExpectedAttendance.HasValue
            If Not value Then
                ' Clearing from the checkbox goes through the ExpectedAttendance setter. That
                ' setter raises its own notifications when the value changes, before the checkbox
                ' notifications below.
                ExpectedAttendance = Nothing
            End If
            RaisePropertyChanged("ExpectedAttendance_IsChecked")
            RaisePropertyChanged("ExpectedAttendance_Visible")
            PropertyModified("ExpectedAttendance_IsChecked", OldValue, True)
        End Set
    End Property
   Public ReadOnly Property ExpectedAttendance_Visible As Boolean
      Get
         Dim VisibleResult As Boolean = True
         Select Case UserCodeCheckVisibility("ExpectedAttendance")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               VisibleResult = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
               VisibleResult = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                    ' For example, an expected attendance of 0 in Detail view is hidden and 25 is
                    ' visible. Outside Detail view, 0 is shown as well.
                    If ExpectedAttendance = 0 Then
                        VisibleResult = False
                    Else
                        VisibleResult = True
                    End If
                Else
                    VisibleResult = True
                End If
            Case Else
               VisibleResult = False
         End Select
         Return VisibleResult
      End Get
   End Property
   Public ReadOnly Property ExpectedAttendance_ToolTip As String
      Get
         Dim ToolTipText = Me.UserDefinedToolTip("ExpectedAttendance")
         If ToolTipText = "" Then
            ToolTipText = "Enter ExpectedAttendance"
         End If
         Return ToolTipText
      End Get
   End Property
   <VSEditor("", "RemainingSessionCount")>
   Public Property RemainingSessionCount() As Integer?
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            If ItemModel IsNot Nothing Then
                        ' Returns Nothing for an empty model value, so bindings see an empty field
                        ' rather than 0.
                        If ItemModel.RemainingSessionCount Is Nothing Then
                            Return Nothing
                        Else
                            Return ItemModel.RemainingSessionCount
                        End If
            Else
                    Return Nothing
            End If
         End If
      End Get
      Set(value As Integer?)
         If ItemModel IsNot Nothing Then
            Dim OldValue As Integer?
            OldValue = ItemModel.RemainingSessionCount
            ' Lowering the count from 2 to 1 passes OldValue 2 to PropertyModified below, whatever
            ' ChangePropertyValue decides.
            If ChangePropertyValue(ItemModel.RemainingSessionCount, value, "RemainingSessionCount") Then
               RaisePropertyChanged("RemainingSessionCount")
               RaisePropertyChanged("RemainingSessionCount_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("RemainingSessionCount", OldValue, True)
         End If
      End Set
   End Property
   Public ReadOnly Property RemainingSessionCount_Label As String
      Get
         Dim LabelValue As String = ""
         If UserGetLabelDsc("RemainingSessionCount", LabelValue) = False Then
            LabelValue = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("RemainingSessionCount", "Remaining Session Count")
         End If
         Return LabelValue
      End Get
   End Property
    Public Property RemainingSessionCount_IsChecked As Boolean
        Get
            Return RemainingSessionCount.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = RemainingSessionCount.HasValue
            If Not value Then
                ' Unchecking a remaining count of 5 sets it to Nothing through the setter, which
                ' flags the model, the item and the attached collection as modified.
                RemainingSessionCount = Nothing
            End If
            RaisePropertyChanged("RemainingSessionCount_IsChecked")
            RaisePropertyChanged("RemainingSessionCount_Visible")
            PropertyModified("RemainingSessionCount_IsChecked", OldValue, True)
        End Set
    End Property
   Public ReadOnly Property RemainingSessionCount_Visible As Boolean
      Get
         Dim VisibleResult As Boolean = True
         Select Case UserCodeCheckVisibility("RemainingSessionCount")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               VisibleResult = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
               VisibleResult = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                    ' In Detail view a remaining count of 0 is hidden like the others. A negative
                    ' value such as -1 is not zero and stays visible.
                    If RemainingSessionCount = 0 Then
                        VisibleResult = False
                    Else
                        VisibleResult = True
                    End If
                Else
                    VisibleResult = True
                End If
            Case Else
               VisibleResult = False
         End Select
         Return VisibleResult
      End Get
   End Property
   Public ReadOnly Property RemainingSessionCount_ToolTip As String
      Get
         Dim ToolTipText = Me.UserDefinedToolTip("RemainingSessionCount")
         If ToolTipText = "" Then
            ToolTipText = "Enter RemainingSessionCount"
         End If
         Return ToolTipText
      End Get
   End Property
   <VSEditor("", "ScheduledSessionCount")>
   Public Property ScheduledSessionCount() As Integer?
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            If ItemModel IsNot Nothing Then
                        ' Same null pass-through as the other counts: an empty scheduled count
                        ' stays Nothing instead of becoming 0.
                        If ItemModel.ScheduledSessionCount Is Nothing Then
                            Return Nothing
                        Else
                            Return ItemModel.ScheduledSessionCount
                        End If
            Else
                    Return Nothing
            End If
         End If
      End Get
      Set(value As Integer?)
         If ItemModel IsNot Nothing Then
            Dim OldValue As Integer?
            OldValue = ItemModel.ScheduledSessionCount
            If ChangePropertyValue(ItemModel.ScheduledSessionCount, value, "ScheduledSessionCount") Then
               RaisePropertyChanged("ScheduledSessionCount")
               RaisePropertyChanged("ScheduledSessionCount_Visible")
            End If
            ItemModel.MarkAsModified()
            ' The collection-level flag lets the owning collection know that at least one attached
            ' row has changed.
            If Attached Then
               ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ScheduledSessionCount", OldValue, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ScheduledSessionCount_Label As String
      Get
         Dim LabelValue As String = ""
         If UserGetLabelDsc("ScheduledSessionCount", LabelValue) = False Then
            LabelValue = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ScheduledSessionCount", "Scheduled Session Count")
         End If
         Return LabelValue
      End Get
   End Property
    Public Property ScheduledSessionCount_IsChecked As Boolean
        Get
            ' Drives the checkbox for the scheduled count; a scheduled count of 0 still shows as
            ' ticked.
            Return ScheduledSessionCount.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ScheduledSessionCount.HasValue
            If Not value Then
                ScheduledSessionCount = Nothing
            End If
            RaisePropertyChanged("ScheduledSessionCount_IsChecked")
            RaisePropertyChanged("ScheduledSessionCount_Visible")
            PropertyModified("ScheduledSessionCount_IsChecked", OldValue, True)
        End Set
    End Property
   Public ReadOnly Property ScheduledSessionCount_Visible As Boolean
      Get
         Dim VisibleResult As Boolean = True
         Select Case UserCodeCheckVisibility("ScheduledSessionCount")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               VisibleResult = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
               VisibleResult = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                    ' For example, 0 scheduled sessions hides the field in Detail view and 12
                    ' shows it. When user code answers Hidden, even 12 is hidden.
                    If ScheduledSessionCount = 0 Then
                        VisibleResult = False
                    Else
                        VisibleResult = True
                    End If
                Else
                    VisibleResult = True
                End If
            Case Else
               VisibleResult = False
         End Select
         Return VisibleResult
      End Get
   End Property
   Public ReadOnly Property ScheduledSessionCount_ToolTip As String
      Get
         Dim ToolTipText = Me.UserDefinedToolTip("ScheduledSessionCount")
         If ToolTipText = "" Then
            ' The fallback reads "Enter ScheduledSessionCount", using the property name as
            ' written.
            ToolTipText = "Enter ScheduledSessionCount"
         End If
         Return ToolTipText
      End Get
   End Property
   <VSEditor("", "UndeliveredSessionCount")>
   Public Property UndeliveredSessionCount() As Integer?
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            If ItemModel IsNot Nothing Then
                        If ItemModel.UndeliveredSessionCount Is Nothing Then
                            Return Nothing
                        Else
                            Return ItemModel.UndeliveredSessionCount
                        End If
            Else
                    Return Nothing
            End If
         End If
      End Get
      Set(value As Integer?)
         If ItemModel IsNot Nothing Then
            Dim OldValue As Integer?
            OldValue = ItemModel.UndeliveredSessionCount
            ' As with the other counts, UndeliveredSessionCount_Visible is re-announced with the
            ' value, because its Detail-mode result flips between 0 and any other number.
            If ChangePropertyValue(ItemModel.UndeliveredSessionCount, value, "UndeliveredSessionCount") Then
               RaisePropertyChanged("UndeliveredSessionCount")
               RaisePropertyChanged("UndeliveredSessionCount_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("UndeliveredSessionCount", OldValue, True)
         End If
      End Set
   End Property
   Public ReadOnly Property UndeliveredSessionCount_Label As String
      Get
         Dim LabelValue As String = ""
         If UserGetLabelDsc("UndeliveredSessionCount", LabelValue) = False Then
            ' The default caption "Undelivered Session Count" applies only when neither a user
            ' label nor a language entry is found.
            LabelValue = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("UndeliveredSessionCount", "Undelivered Session Count")
         End If
         Return LabelValue
      End Get
   End Property
    Public Property UndeliveredSessionCount_IsChecked As Boolean
        Get
            Return UndeliveredSessionCount.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = UndeliveredSessionCount.HasValue
            If Not value Then
                ' Setting True on an empty field changes nothing, so the getter still returns
                ' False on the next read.
                UndeliveredSessionCount = Nothing
            End If
            RaisePropertyChanged("UndeliveredSessionCount_IsChecked")
            RaisePropertyChanged("UndeliveredSessionCount_Visible")
            PropertyModified("UndeliveredSessionCount_IsChecked", OldValue, True)
        End Set
    End Property
   Public ReadOnly Property UndeliveredSessionCount_Visible As Boolean
      Get
         Dim VisibleResult As Boolean = True
         Select Case UserCodeCheckVisibility("UndeliveredSessionCount")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               VisibleResult = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Readonly
               VisibleResult = True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                    ' For example, 0 undelivered sessions hides the field in Detail view and 3
                    ' shows it. A count of Nothing stays visible, because the comparison is not
                    ' true.
                    If UndeliveredSessionCount = 0 Then
                        VisibleResult = False
                    Else
                        VisibleResult = True
                    End If
                Else
                    VisibleResult = True
                End If
            Case Else
               VisibleResult = False
         End Select
         Return VisibleResult
      End Get
   End Property
   Public ReadOnly Property UndeliveredSessionCount_ToolTip As String
      Get
         Dim ToolTipText = Me.UserDefinedToolTip("UndeliveredSessionCount")
         If ToolTipText = "" Then
            ToolTipText = "Enter UndeliveredSessionCount"
         End If
         Return ToolTipText
      End Get
   End Property
   Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
      Get
         ' Both parent accessors use ?. so an item with no parent collection, as in design mode,
         ' yields Nothing instead of throwing.
         Return ParentCollection?.ParentUpdateableViewModel
      End Get
   End Property
   Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
      Get
         Return ParentCollection?.ParentContainerViewModel
      End Get
   End Property
   Public Sub New(ByVal ParentCollection As Diary_SelectStatsByActivityPlanYearViewModelCollection, ByVal Attach As Boolean)
      MyBase.New()
      ' The designer path skips parent wiring, leaving ParentListCollection unset and Attached at
      ' its default.
      If Not Bootstrapper.IsDesignMode Then
         ParentListCollection = ParentCollection   'Sets the Parent for this Item
         Attached = Attach
         If Attach Then
                ' Attaching registers this item in the collection's VmList; this is the only place
                ' the constructor adds it to the collection.
                Me.ParentCollection.VmList.Add(Me)
         End If
      End If
      ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run, and all three run
      ' in both the designer and the runtime path.
      ItemTypeDsc = "Diary_SelectStatsByActivityPlanYears"
      InitialiseViewModel()
      DefineMenuToolBar()
   End Sub
   Public Shared ReadOnly Property Diary_SelectStatsByActivityPlanYearViewModel_DesignMode As Diary_SelectStatsByActivityPlanYearViewModel
      Get
         ' Because the constructor skips parent wiring in design mode, the new collection passed
         ' here never receives this item and the Attach flag has no effect.
         Dim ItemViewModel As New Diary_SelectStatsByActivityPlanYearViewModel(New Diary_SelectStatsByActivityPlanYearViewModelCollection, True)
         Dim ItemRecord As New Tortenix.Xperios.Models.Diary_SelectStatsByActivityPlanYearModel
         ' A blank model is assigned through ItemModelBase so ItemModel is not Nothing. The counts
         ' still read 1, because design mode short-circuits the getters.
         ItemViewModel.ItemModelBase = ItemRecord
         Return ItemViewModel
      End Get
   End Property
End Class
