' Exposes the weekly hour figures Week29Hours through Week40Hours of a teacher contract year as
' bindable Byte properties. Each figure comes with a label, a visibility flag and a tooltip for
' the editing screen. Reads come from ItemModel when one is loaded, otherwise from
' LKTeacherContractYearViewModel by column name, and give 0 when neither exists. Writes go through
' the base class ChangePropertyValue, and only a real change raises the notification, marks the
' record, the parent list and this view model as modified, and reports the old value to
' PropertyModified. Label, visibility and tooltip each ask a user hook first and fall back to
' fixed defaults.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class TeacherContractYearViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region " Custom Code "

#End Region

#Region " Template Code "

    ''' <summary>
    ''' Tags the property with the table tblTeacherContractYear and the column Week29Hours. The
    ''' getter, setter, label, visibility and tooltip below repeat the same column name as literal
    ''' strings, so renaming the column means changing every copy.
    ''' </summary>
    <VSEditor("tblTeacherContractYear", "Week29Hours")> _
     Public Property Week29Hours() As Byte
        Get
            ' In design mode the getter returns 1 before it touches ItemModel or the lookup view
            ' model, so a designer can show a value with no data loaded.
            If Bootstrapper.isDesignMode Then Return 1
            ' ItemModel takes precedence over the lookup view model: if ItemModel holds 8 and the
            ' lookup holds 6, the getter returns 8.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week29Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' The lookup is read by the column name string and converted by GetValue(Of Byte).
                Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week29Hours")
            End If
            ' Reached only when neither ItemModel nor the lookup view model exists, so an unloaded
            ' row reads as 0 hours.
            Return 0
        End Get
        Set(ByVal value As Byte)
                ' The setter reads ItemModel directly and has no lookup fallback, so ItemModel
                ' must be set before assigning. oldValue is taken before ChangePropertyValue, so
                ' PropertyModified gets the value as it was before the assignment; for example,
                ' setting 5 over 3 reports 3.
                Dim oldValue = ItemModel.Week29Hours, nameOfProperty = "Week29Hours"
                If MyBase.ChangePropertyValue(ItemModel.Week29Hours, value, nameOfProperty) Then
                  ' The change notification goes out before any of the modified flags below are
                  ' set.
                  MyBase.RaisePropertyChanged(nameOfProperty)
                  ' This line and the three below run only when ChangePropertyValue returned
                  ' True. Assigning the value already held leaves the record, its list and this
                  ' view model as they were.
                  ItemModel.MarkAsModified()
                ' The parent list is flagged only while this item is Attached; a detached item
                ' sets only its own flags.
                If Attached Then ParentCollection.Modified = True
                  Me.Modified = True
                  ' Runs last, after the record, list and view model flags are set, and passes the
                  ' value captured before the change together with True.
                  MyBase.PropertyModified(Of Byte)(nameOfProperty, oldValue, True)
                  End If
        End Set
    End Property
    ReadOnly Property Week29Hours_Label As String
        Get
            ' Results starts empty and is returned as it stands after the call whenever
            ' UserGetLabelDsc returns True.
            Dim Results = ""
            ' GetTextString is used only when the user label hook returns False. It receives the
            ' column name and the spaced caption Week 29Hours.
            If UserGetLabelDsc("Week29Hours", Results) = False _
                 Then Results = EnsembleViewModel.GetTextString("Week29Hours", "Week 29Hours")
            Return Results
        End Get
    End Property
    ReadOnly Property Week29Hours_Visible As Boolean
        Get
            ' Turns the hook's answer into a Boolean: Hide gives False, Show and Normal give True,
            ' and any other enum value gives False.
            Select Case UserCodeCheckVisibility("Week29Hours")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Design Then Return True
                    Return True
                ' Any value other than the three named ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Week29Hours_ToolTip As String
        Get
            Dim Results As String
            ' UserDefinedToolTip can override the tooltip text for this column.
            Results = UserDefinedToolTip("Week29Hours")
            ' In VB, a Nothing string compares equal to "", so a Nothing result from the hook also
            ' falls back to Enter Week29Hours.
            If Results = "" Then Results = "Enter Week29Hours"
            Return Results
        End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern as Week29Hours, bound to column Week30Hours of
    ''' tblTeacherContractYear.
    ''' </summary>
    <VSEditor("tblTeacherContractYear", "Week30Hours")> _
     Public Property Week30Hours() As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week30Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' Used only when ItemModel is Nothing; a lookup holding 12 reads as 12 while no
                ' item model is loaded.
                Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week30Hours")
            End If
            Return 0
        End Get
        Set(ByVal value As Byte)
                ' oldValue keeps the hours as they were before the assignment, for
                ' PropertyModified. When ItemModel is Nothing, this line throws before anything
                ' changes.
                Dim oldValue = ItemModel.Week30Hours, nameOfProperty = "Week30Hours"
                If MyBase.ChangePropertyValue(ItemModel.Week30Hours, value, nameOfProperty) Then
                  MyBase.RaisePropertyChanged(nameOfProperty)
                  ' This runs only when the value changed, so reassigning the same hours leaves
                  ' the record unflagged.
                  ItemModel.MarkAsModified()
                ' ParentCollection is touched only when Attached is True.
                If Attached Then ParentCollection.Modified = True
                  Me.Modified = True
                  MyBase.PropertyModified(Of Byte)(nameOfProperty, oldValue, True)
                  End If
        End Set
    End Property
    ReadOnly Property Week30Hours_Label As String
        Get
            Dim Results = ""
            ' The user label hook is tried first, and GetTextString is called only when the hook
            ' returns False.
            If UserGetLabelDsc("Week30Hours", Results) = False _
                 Then Results = EnsembleViewModel.GetTextString("Week30Hours", "Week 30Hours")
            Return Results
        End Get
    End Property
    ReadOnly Property Week30Hours_Visible As Boolean
        Get
            ' Hide and any unlisted value hide the field; Show and Normal show it.
            Select Case UserCodeCheckVisibility("Week30Hours")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Design Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Week30Hours_ToolTip As String
        Get
            Dim Results As String
            Results = UserDefinedToolTip("Week30Hours")
            ' An empty tooltip from the hook becomes Enter Week31Hours's counterpart here, Enter
            ' Week30Hours.
            If Results = "" Then Results = "Enter Week30Hours"
            Return Results
        End Get
    End Property
    <VSEditor("tblTeacherContractYear", "Week31Hours")> _
     Public Property Week31Hours() As Byte
        Get
            ' The design-time value 1 means the designer needs neither ItemModel nor the lookup.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                ' A loaded ItemModel is the source for reads, even when a lookup view model is
                ' also present.
                Return ItemModel.Week31Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week31Hours")
            End If
            ' An unloaded row also shows 0, so the getter alone cannot tell it apart from a stored
            ' 0.
            Return 0
        End Get
        Set(ByVal value As Byte)
                Dim oldValue = ItemModel.Week31Hours, nameOfProperty = "Week31Hours"
                ' Byte keeps the hours within 0 to 255. A wider value fails when it is converted
                ' to Byte, before this setter runs.
                If MyBase.ChangePropertyValue(ItemModel.Week31Hours, value, nameOfProperty) Then
                  MyBase.RaisePropertyChanged(nameOfProperty)
                  ' Flags are set only when ChangePropertyValue reports a change.
                  ItemModel.MarkAsModified()
                ' Flags the containing list only while this item is attached to it.
                If Attached Then ParentCollection.Modified = True
                  Me.Modified = True
                  ' Called after every flag is set; replacing 5 with 7 reports 5 as the old value.
                  MyBase.PropertyModified(Of Byte)(nameOfProperty, oldValue, True)
                  End If
        End Set
    End Property
    ReadOnly Property Week31Hours_Label As String
        Get
            Dim Results = ""
            ' With no user label, the text comes from GetTextString keyed by Week31Hours.
            If UserGetLabelDsc("Week31Hours", Results) = False _
                 Then Results = EnsembleViewModel.GetTextString("Week31Hours", "Week 31Hours")
            Return Results
        End Get
    End Property
    ReadOnly Property Week31Hours_Visible As Boolean
        Get
            ' Only Show and Normal make the field visible.
            Select Case UserCodeCheckVisibility("Week31Hours")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Design Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Week31Hours_ToolTip As String
        Get
            Dim Results As String
            Results = UserDefinedToolTip("Week31Hours")
            ' A hook result of "" or Nothing gives the default Enter Week31Hours.
            If Results = "" Then Results = "Enter Week31Hours"
            Return Results
        End Get
    End Property
    <VSEditor("tblTeacherContractYear", "Week32Hours")> _
     Public Property Week32Hours() As Byte
        Get
            ' Design mode short-circuits to 1, ahead of both data sources.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week32Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' Fallback read when no ItemModel is loaded; the column name here must match the
                ' one ItemModel exposes.
                Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week32Hours")
            End If
            ' Neither source present: the getter returns 0.
            Return 0
        End Get
        Set(ByVal value As Byte)
                ' ItemModel is read without a Nothing check, unlike in the getter. Assigning while
                ' only the lookup view model is present throws here.
                Dim oldValue = ItemModel.Week32Hours, nameOfProperty = "Week32Hours"
                If MyBase.ChangePropertyValue(ItemModel.Week32Hours, value, nameOfProperty) Then
                  MyBase.RaisePropertyChanged(nameOfProperty)
                  ' Like RaisePropertyChanged above, this runs only when the value changed.
                  ItemModel.MarkAsModified()
                ' A detached item leaves ParentCollection untouched.
                If Attached Then ParentCollection.Modified = True
                  Me.Modified = True
                  ' The base class receives the name, the old Byte value and True once the flags
                  ' are set.
                  MyBase.PropertyModified(Of Byte)(nameOfProperty, oldValue, True)
                  End If
        End Set
    End Property
    ReadOnly Property Week32Hours_Label As String
        Get
            Dim Results = ""
            ' When the user hook supplies a label, GetTextString is skipped.
            If UserGetLabelDsc("Week32Hours", Results) = False _
                 Then Results = EnsembleViewModel.GetTextString("Week32Hours", "Week 32Hours")
            Return Results
        End Get
    End Property
    ReadOnly Property Week32Hours_Visible As Boolean
        Get
            ' Unlisted CheckVisibilityEnum values fall to Case Else and hide the field.
            Select Case UserCodeCheckVisibility("Week32Hours")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Design Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Week32Hours_ToolTip As String
        Get
            Dim Results As String
            Results = UserDefinedToolTip("Week32Hours")
            ' Default tooltip Enter Week32Hours applies when the hook returns nothing usable.
            If Results = "" Then Results = "Enter Week32Hours"
            Return Results
        End Get
    End Property
    <VSEditor("tblTeacherContractYear", "Week33Hours")> _
     Public Property Week33Hours() As Byte
        Get
            ' Returns 1 while designing, so layout tools see a non-zero value.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                ' Loaded record first; for example, 10 in ItemModel reads as 10 whatever the
                ' lookup holds.
                Return ItemModel.Week33Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week33Hours")
            End If
            ' 0 when there is neither a record nor a lookup.
            Return 0
        End Get
        Set(ByVal value As Byte)
                ' Captures the pre-change value; if ChangePropertyValue reports no change,
                ' oldValue goes unused.
                Dim oldValue = ItemModel.Week33Hours, nameOfProperty = "Week33Hours"
                If MyBase.ChangePropertyValue(ItemModel.Week33Hours, value, nameOfProperty) Then
                  MyBase.RaisePropertyChanged(nameOfProperty)
                  ' The record, list and view model are flagged only after an assignment that
                  ' changes the value.
                  ItemModel.MarkAsModified()
                ' The list flag depends on Attached, while Me.Modified below is set regardless.
                If Attached Then ParentCollection.Modified = True
                  Me.Modified = True
                  ' Reports the previous hours; setting 9 over 4 passes 4.
                  MyBase.PropertyModified(Of Byte)(nameOfProperty, oldValue, True)
                  End If
        End Set
    End Property
    ReadOnly Property Week33Hours_Label As String
        Get
            Dim Results = ""
            ' A False result from the label hook sends the lookup to GetTextString with the
            ' caption Week 33Hours.
            If UserGetLabelDsc("Week33Hours", Results) = False _
                 Then Results = EnsembleViewModel.GetTextString("Week33Hours", "Week 33Hours")
            Return Results
        End Get
    End Property
    ReadOnly Property Week33Hours_Visible As Boolean
        Get
            ' Show and Normal give True; Hide and any other value give False.
            Select Case UserCodeCheckVisibility("Week33Hours")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Design Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Week33Hours_ToolTip As String
        Get
            Dim Results As String
            Results = UserDefinedToolTip("Week33Hours")
            ' The hook's text is kept unless it is empty.
            If Results = "" Then Results = "Enter Week33Hours"
            Return Results
        End Get
    End Property
    <VSEditor("tblTeacherContractYear", "Week34Hours")> _
     Public Property Week34Hours() As Byte
        Get
            ' The design-mode check comes before the ItemModel check, so even a loaded record
            ' reads as 1 in design mode.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week34Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' Reads the Week34Hours column of the lookup view model as a Byte.
                Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week34Hours")
            End If
            Return 0
        End Get
        Set(ByVal value As Byte)
                ' The setter requires ItemModel; the lookup view model is used only for reading.
                Dim oldValue = ItemModel.Week34Hours, nameOfProperty = "Week34Hours"
                ' Nothing below runs when ChangePropertyValue returns False, for example when
                ' assigning the same hours again.
                If MyBase.ChangePropertyValue(ItemModel.Week34Hours, value, nameOfProperty) Then
                  MyBase.RaisePropertyChanged(nameOfProperty)
                  ' The record is flagged after the notification and before the list and view
                  ' model flags.
                  ItemModel.MarkAsModified()
                ' Sets the list flag only while attached.
                If Attached Then ParentCollection.Modified = True
                  Me.Modified = True
                  ' Receives the hours held before the assignment.
                  MyBase.PropertyModified(Of Byte)(nameOfProperty, oldValue, True)
                  End If
        End Set
    End Property
    ReadOnly Property Week34Hours_Label As String
        Get
            Dim Results = ""
            ' The label hook fills Results on success; otherwise GetTextString provides the text.
            If UserGetLabelDsc("Week34Hours", Results) = False _
                 Then Results = EnsembleViewModel.GetTextString("Week34Hours", "Week 34Hours")
            Return Results
        End Get
    End Property
    ReadOnly Property Week34Hours_Visible As Boolean
        Get
            ' Hide maps to False and Show and Normal map to True; anything else maps to False.
            Select Case UserCodeCheckVisibility("Week34Hours")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Design Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Week34Hours_ToolTip As String
        Get
            Dim Results As String
            Results = UserDefinedToolTip("Week34Hours")
            ' An empty or Nothing result from UserDefinedToolTip becomes Enter Week34Hours.
            If Results = "" Then Results = "Enter Week34Hours"
            Return Results
        End Get
    End Property
    <VSEditor("tblTeacherContractYear", "Week35Hours")> _
     Public Property Week35Hours() As Byte
        Get
            ' In design mode 1 is returned without touching ItemModel.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week35Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' The lookup is reached only without an ItemModel.
                Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week35Hours")
            End If
            ' Returns 0 when no data source is available.
            Return 0
        End Get
        Set(ByVal value As Byte)
                ' Setting 40 over 0 reports 0 to PropertyModified as the old value.
                Dim oldValue = ItemModel.Week35Hours, nameOfProperty = "Week35Hours"
                If MyBase.ChangePropertyValue(ItemModel.Week35Hours, value, nameOfProperty) Then
                  MyBase.RaisePropertyChanged(nameOfProperty)
                  ' Marks the record as modified only inside the changed branch; an unchanged
                  ' assignment skips it, along with the notification.
                  ItemModel.MarkAsModified()
                ' The parent list learns of the change only while the item is Attached.
                If Attached Then ParentCollection.Modified = True
                  Me.Modified = True
                  MyBase.PropertyModified(Of Byte)(nameOfProperty, oldValue, True)
                  End If
        End Set
    End Property
    ReadOnly Property Week35Hours_Label As String
        Get
            Dim Results = ""
            ' The caption Week 35Hours is passed to GetTextString when no user label exists.
            If UserGetLabelDsc("Week35Hours", Results) = False _
                 Then Results = EnsembleViewModel.GetTextString("Week35Hours", "Week 35Hours")
            Return Results
        End Get
    End Property
    ReadOnly Property Week35Hours_Visible As Boolean
        Get
            ' Visibility depends on the hook alone for Hide, Show and other values; Normal yields
            ' True.
            Select Case UserCodeCheckVisibility("Week35Hours")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Design Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Week35Hours_ToolTip As String
        Get
            Dim Results As String
            Results = UserDefinedToolTip("Week35Hours")
            ' The default text applies to both an empty result and a Nothing result.
            If Results = "" Then Results = "Enter Week35Hours"
            Return Results
        End Get
    End Property
    <VSEditor("tblTeacherContractYear", "Week36Hours")> _
     Public Property Week36Hours() As Byte
        Get
            ' Design mode reads as 1 hour.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                ' ItemModel is preferred to the lookup view model.
                Return ItemModel.Week36Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week36Hours")
            End If
            ' 0 is returned for a row with no model and no lookup.
            Return 0
        End Get
        Set(ByVal value As Byte)
                ' Must run with ItemModel set; oldValue feeds PropertyModified below.
                Dim oldValue = ItemModel.Week36Hours, nameOfProperty = "Week36Hours"
                If MyBase.ChangePropertyValue(ItemModel.Week36Hours, value, nameOfProperty) Then
                  MyBase.RaisePropertyChanged(nameOfProperty)
                  ' This does not run when the new value equals the old one.
                  ItemModel.MarkAsModified()
                ' Flags the parent list only when this item is attached.
                If Attached Then ParentCollection.Modified = True
                  Me.Modified = True
                  ' Passes the hours held before this assignment.
                  MyBase.PropertyModified(Of Byte)(nameOfProperty, oldValue, True)
                  End If
        End Set
    End Property
    ReadOnly Property Week36Hours_Label As String
        Get
            Dim Results = ""
            ' Label text comes from the user hook when available, otherwise from GetTextString.
            If UserGetLabelDsc("Week36Hours", Results) = False _
                 Then Results = EnsembleViewModel.GetTextString("Week36Hours", "Week 36Hours")
            Return Results
        End Get
    End Property
    ReadOnly Property Week36Hours_Visible As Boolean
        Get
            ' Only Show and Normal reveal the field.
            Select Case UserCodeCheckVisibility("Week36Hours")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Design Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Week36Hours_ToolTip As String
        Get
            Dim Results As String
            Results = UserDefinedToolTip("Week36Hours")
            ' An empty hook result becomes Enter Week36Hours.
            If Results = "" Then Results = "Enter Week36Hours"
            Return Results
        End Get
    End Property
    <VSEditor("tblTeacherContractYear", "Week37Hours")> _
     Public Property Week37Hours() As Byte
        Get
            ' Returns 1 under design mode so previews show a value.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week37Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' Read by column name from the lookup when ItemModel is Nothing.
                Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week37Hours")
            End If
            Return 0
        End Get
        Set(ByVal value As Byte)
                ' Assigning 6 over 6 makes ChangePropertyValue report no change, so no flags are
                ' set and oldValue is not used.
                Dim oldValue = ItemModel.Week37Hours, nameOfProperty = "Week37Hours"
                If MyBase.ChangePropertyValue(ItemModel.Week37Hours, value, nameOfProperty) Then
                  MyBase.RaisePropertyChanged(nameOfProperty)
                  ' The record is marked modified only when ChangePropertyValue reports a change.
                  ItemModel.MarkAsModified()
                ' Updates ParentCollection only while Attached.
                If Attached Then ParentCollection.Modified = True
                  Me.Modified = True
                  ' Receives the old value after all the flags are set.
                  MyBase.PropertyModified(Of Byte)(nameOfProperty, oldValue, True)
                  End If
        End Set
    End Property
    ReadOnly Property Week37Hours_Label As String
        Get
            Dim Results = ""
            ' GetTextString is consulted only when the label hook fails.
            If UserGetLabelDsc("Week37Hours", Results) = False _
                 Then Results = EnsembleViewModel.GetTextString("Week37Hours", "Week 37Hours")
            Return Results
        End Get
    End Property
    ReadOnly Property Week37Hours_Visible As Boolean
        Get
            ' Hide and unlisted values give False; Show and Normal give True.
            Select Case UserCodeCheckVisibility("Week37Hours")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Design Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Week37Hours_ToolTip As String
        Get
            Dim Results As String
            Results = UserDefinedToolTip("Week37Hours")
            ' Falls back to Enter Week37Hours when the hook gives "".
            If Results = "" Then Results = "Enter Week37Hours"
            Return Results
        End Get
    End Property
    <VSEditor("tblTeacherContractYear", "Week38Hours")> _
     Public Property Week38Hours() As Byte
        Get
            ' Design mode returns 1 ahead of any data lookup.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week38Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' The lookup fallback covers rows with no ItemModel.
                Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week38Hours")
            End If
            Return 0
        End Get
        Set(ByVal value As Byte)
                ' Reads ItemModel without a Nothing check, so assigning with no model loaded
                ' throws here.
                Dim oldValue = ItemModel.Week38Hours, nameOfProperty = "Week38Hours"
                If MyBase.ChangePropertyValue(ItemModel.Week38Hours, value, nameOfProperty) Then
                  MyBase.RaisePropertyChanged(nameOfProperty)
                  ' The record flag is set only when the hours actually changed, right after the
                  ' notification.
                  ItemModel.MarkAsModified()
                ' The parent list is flagged only for an attached item.
                If Attached Then ParentCollection.Modified = True
                  Me.Modified = True
                  ' Reports the hours held before the change, for example 2 when 2 is replaced by
                  ' 3.
                  MyBase.PropertyModified(Of Byte)(nameOfProperty, oldValue, True)
                  End If
        End Set
    End Property
    ReadOnly Property Week38Hours_Label As String
        Get
            Dim Results = ""
            ' Defaults to the caption Week 38Hours through GetTextString when the user hook
            ' declines.
            If UserGetLabelDsc("Week38Hours", Results) = False _
                 Then Results = EnsembleViewModel.GetTextString("Week38Hours", "Week 38Hours")
            Return Results
        End Get
    End Property
    ReadOnly Property Week38Hours_Visible As Boolean
        Get
            ' Show and Normal make the field visible; everything else hides it.
            Select Case UserCodeCheckVisibility("Week38Hours")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Design Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Week38Hours_ToolTip As String
        Get
            Dim Results As String
            Results = UserDefinedToolTip("Week38Hours")
            ' The default tooltip is Enter Week38Hours.
            If Results = "" Then Results = "Enter Week38Hours"
            Return Results
        End Get
    End Property
    <VSEditor("tblTeacherContractYear", "Week39Hours")> _
     Public Property Week39Hours() As Byte
        Get
            ' Returns 1 in design mode.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week39Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' Lookup value used when ItemModel is absent; for example, 7 there reads as 7.
                Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week39Hours")
            End If
            ' 0 when neither source exists.
            Return 0
        End Get
        Set(ByVal value As Byte)
                ' oldValue is read before ChangePropertyValue can write the new value.
                Dim oldValue = ItemModel.Week39Hours, nameOfProperty = "Week39Hours"
                If MyBase.ChangePropertyValue(ItemModel.Week39Hours, value, nameOfProperty) Then
                  MyBase.RaisePropertyChanged(nameOfProperty)
                  ' Modified flags follow only a set that changes the value.
                  ItemModel.MarkAsModified()
                ' Only attached items flag ParentCollection.
                If Attached Then ParentCollection.Modified = True
                  Me.Modified = True
                  ' Runs last, with the pre-change hours.
                  MyBase.PropertyModified(Of Byte)(nameOfProperty, oldValue, True)
                  End If
        End Set
    End Property
    ReadOnly Property Week39Hours_Label As String
        Get
            Dim Results = ""
            ' The user label hook takes precedence over GetTextString.
            If UserGetLabelDsc("Week39Hours", Results) = False _
                 Then Results = EnsembleViewModel.GetTextString("Week39Hours", "Week 39Hours")
            Return Results
        End Get
    End Property
    ReadOnly Property Week39Hours_Visible As Boolean
        Get
            ' Maps Hide and unknown values to False and Show and Normal to True.
            Select Case UserCodeCheckVisibility("Week39Hours")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Design Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Week39Hours_ToolTip As String
        Get
            Dim Results As String
            Results = UserDefinedToolTip("Week39Hours")
            ' A blank hook result gives Enter Week39Hours.
            If Results = "" Then Results = "Enter Week39Hours"
            Return Results
        End Get
    End Property
    <VSEditor("tblTeacherContractYear", "Week40Hours")> _
     Public Property Week40Hours() As Byte
        Get
            ' Design mode yields 1, ahead of ItemModel and the lookup.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                ' ItemModel wins when present.
                Return ItemModel.Week40Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week40Hours")
            End If
            ' Returns 0 without a model or lookup.
            Return 0
        End Get
        Set(ByVal value As Byte)
                ' ItemModel must be loaded; the captured oldValue goes to PropertyModified.
                Dim oldValue = ItemModel.Week40Hours, nameOfProperty = "Week40Hours"
                If MyBase.ChangePropertyValue(ItemModel.Week40Hours, value, nameOfProperty) Then
                  MyBase.RaisePropertyChanged(nameOfProperty)
                  ' As in the other weeks, this and the flags below run only when the value changed.
                  ItemModel.MarkAsModified()
                ' The parent list is flagged only while Attached.
                If Attached Then ParentCollection.Modified = True
                  Me.Modified = True
                  ' Reports the old hours, for example 0 when 0 becomes 35.
                  MyBase.PropertyModified(Of Byte)(nameOfProperty, oldValue, True)
                  End If
        End Set
    End Property
    ReadOnly Property Week40Hours_Label As String
        Get
            Dim Results = ""
            ' GetTextString is used with the caption Week 40Hours only when no user label is
            ' found.
            If UserGetLabelDsc("Week40Hours", Results) = False _
                 Then Results = EnsembleViewModel.GetTextString("Week40Hours", "Week 40Hours")
            Return Results
        End Get
    End Property
    ReadOnly Property Week40Hours_Visible As Boolean
        Get
            ' Hide and unlisted values hide the field; Show and Normal show it.
            Select Case UserCodeCheckVisibility("Week40Hours")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Normal
                    If ViewMode = ViewModeEnum.Design Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Week40Hours_ToolTip As String
        Get
            Dim Results As String
            Results = UserDefinedToolTip("Week40Hours")
            ' An empty or Nothing tooltip becomes Enter Week40Hours.
            If Results = "" Then Results = "Enter Week40Hours"
            Return Results
        End Get
    End Property
#End Region


End Class
