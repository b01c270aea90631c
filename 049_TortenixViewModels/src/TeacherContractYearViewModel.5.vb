' Exposes twelve weekly hour figures of a teacher contract year record, weeks 41 through 52, as
' bindable Byte properties, each with label, visibility and tooltip companions. A read takes the
' value from ItemModel when one is set. Without ItemModel it asks the
' LKTeacherContractYearViewModel lookup by column name, and in design mode it returns a fixed 1. A
' write goes through ChangePropertyValue, and only when that reports a change does it raise
' PropertyChanged, mark the model, the item and (when attached) the parent collection as modified,
' and report the old value through PropertyModified. Labels and tooltips prefer user-defined text
' and fall back to built-in text, and visibility defers to UserCodeCheckVisibility.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models



Partial Public Class TeacherContractYearViewModel
    Inherits ListModifyItemBaseViewModel

    REM - TeacherContractYearViewModelCollection ParentCollection
    REM - TeacherContractYearModel ItemModel
    REM - LKTeacherContractYearViewModel LKTeacherContractYearViewModel

    <VSEditor("tblTeacherContractYear", "Week41Hours")>
    Public Property Week41Hours As Byte
        Get
            ' Reads fall back in order: ItemModel first, then the LKTeacherContractYearViewModel
            ' lookup, then a default. Design mode bypasses all three, so no model or lookup is
            ' needed at design time.
            If Not Bootstrapper.isDesignMode Then
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Week41Hours
                ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                    ' Reached only when ItemModel is Nothing. The value is fetched by a
                    ' column-name string that the compiler does not check, so it must match the
                    ' name the lookup holds.
                    Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week41Hours")
                Else
                    ' Nothing converts to the Byte default 0, so with neither source present the
                    ' reading is 0 and cannot be told apart from a stored 0.
                    Return Nothing
                End If
            Else
                ' Fixed sample value for designers; in design mode neither ItemModel nor the
                ' lookup is touched.
                Return 1
            End If
        End Get
        Set(ByVal value As Byte)
            ' Captured before ChangePropertyValue runs, because afterwards the model may already
            ' hold the new value: replacing 3 with 5 leaves OriginalValue at 3. Unlike the getter,
            ' the setter works on ItemModel alone, so it requires ItemModel to be set, and the
            ' lookup plays no part in writes.
            Dim OriginalValue = ItemModel.Week41Hours
            ' PropertyChanged is raised only when ChangePropertyValue returns True, and so are
            ' MarkAsModified, both Modified flags and PropertyModified, so a set to the same
            ' value flags nothing. A Byte holds 0 to 255, so a caller's larger number fails in its
            ' own conversion before this setter is reached.
            If ChangePropertyValue(ItemModel.Week41Hours, value, "Week41Hours") Then
                RaisePropertyChanged("Week41Hours")
                ItemModel.MarkAsModified()
                ' ParentCollection is dereferenced only while Attached, so a detached item records
                ' the change on itself alone.
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("Week41Hours", OriginalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display caption: a user-defined label wins; otherwise the text store is asked with the
    ''' column key and a built-in default.
    ''' </summary>
    Public ReadOnly Property Week41Hours_Label As String
        Get
            Dim userLabel As String = ""
            ' When this returns True, whatever is left in userLabel is returned as is, so the
            ' empty start value comes back if the call supplies nothing.
            If Not UserGetLabelDsc("Week41Hours", userLabel) Then
                ' The key Week41Hours goes with the default caption "Week 41Hours"; which text
                ' comes back is decided inside GetTextString.
                userLabel = EnsembleViewModel.GetTextString("Week41Hours", "Week 41Hours")
            End If
            Return userLabel
        End Get
    End Property

    ''' <summary>
    ''' User code may force the field in or out; with no decision from user code the field is shown.
    ''' </summary>
    Public ReadOnly Property Week41Hours_Visible As Boolean
        Get
            Dim checkResult = UserCodeCheckVisibility("Week41Hours")
            Select Case checkResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Exclude
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Include
                    Return True
                ' Both branches return True, so with no user decision the field shows in
                ' DisplayItem mode and in every other view mode alike.
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayItem Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for a result that is none of Exclude, Include and NotSet, and such a
            ' result hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip text: user-defined text first, else a fixed prompt built from the column name.
    ''' </summary>
    Public ReadOnly Property Week41Hours_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Week41Hours")
            ' In Visual Basic a Nothing string compares equal to "", so both an empty and a
            ' missing user tooltip fall back to the prompt.
            If userToolTip = "" Then
                userToolTip = "Enter Week41Hours"
            End If
            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs the property with the table name and column name as strings. The column
    ''' name is repeated in the getter, setter, label, visibility and tooltip, so a rename must
    ''' change every copy.
    ''' </summary>
    <VSEditor("tblTeacherContractYear", "Week42Hours")>
    Public Property Week42Hours As Byte
        Get
            ' Same three-step read as the other week properties; only the column name differs.
            If Not Bootstrapper.isDesignMode Then
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Week42Hours
                ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                    Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week42Hours")
                Else
                    ' With no ItemModel and no lookup, a bound control shows 0 here.
                    Return Nothing
                End If
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Byte)
            Dim OriginalValue = ItemModel.Week42Hours
            ' The setter has no other assignment to ItemModel.Week42Hours, so any store of the new
            ' value happens inside ChangePropertyValue, which also receives the column name.
            If ChangePropertyValue(ItemModel.Week42Hours, value, "Week42Hours") Then
                RaisePropertyChanged("Week42Hours")
                ' Marks the underlying model dirty, apart from the view model's own Modified flag
                ' set below.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                ' The captured old value and True travel with the column name; the new value
                ' itself is not passed here.
                PropertyModified("Week42Hours", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Week42Hours_Label As String
        Get
            Dim userLabel As String = ""
            ' A label supplied by the user takes priority over the text store.
            If Not UserGetLabelDsc("Week42Hours", userLabel) Then
                userLabel = EnsembleViewModel.GetTextString("Week42Hours", "Week 42Hours")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Week42Hours_Visible As Boolean
        Get
            Dim checkResult = UserCodeCheckVisibility("Week42Hours")
            Select Case checkResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Exclude
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Include
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' The DisplayItem test does not change the outcome, since both branches return
                    ' True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayItem Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Week42Hours_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Week42Hours")
            ' Only an empty or Nothing user tooltip brings in the prompt "Enter Week42Hours".
            If userToolTip = "" Then
                userToolTip = "Enter Week42Hours"
            End If
            Return userToolTip
        End Get
    End Property

    <VSEditor("tblTeacherContractYear", "Week43Hours")>
    Public Property Week43Hours As Byte
        Get
            ' In design mode this returns 1 whether or not ItemModel is set.
            If Not Bootstrapper.isDesignMode Then
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Week43Hours
                ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                    ' GetValue(Of Byte) asks the lookup for a Byte, matching the property type,
                    ' under the name Week43Hours.
                    Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week43Hours")
                Else
                    Return Nothing
                End If
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Byte)
            ' Kept so PropertyModified can report the old value after the model has changed:
            ' writing 8 over 6 reports 6.
            Dim OriginalValue = ItemModel.Week43Hours
            If ChangePropertyValue(ItemModel.Week43Hours, value, "Week43Hours") Then
                RaisePropertyChanged("Week43Hours")
                ' The flags are set only after RaisePropertyChanged returns, so code running
                ' inside that call still sees Modified as it was before.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("Week43Hours", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Week43Hours_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc("Week43Hours", userLabel) Then
                ' The fallback caption for this column is "Week 43Hours", passed with the key
                ' Week43Hours.
                userLabel = EnsembleViewModel.GetTextString("Week43Hours", "Week 43Hours")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Week43Hours_Visible As Boolean
        Get
            Dim checkResult = UserCodeCheckVisibility("Week43Hours")
            Select Case checkResult
                ' Exclude from user code hides the field whatever the ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Exclude
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Include
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayItem Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Week43Hours_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Week43Hours")
            If userToolTip = "" Then
                ' A user tooltip of "" or Nothing is replaced by "Enter Week43Hours".
                userToolTip = "Enter Week43Hours"
            End If
            Return userToolTip
        End Get
    End Property

    <VSEditor("tblTeacherContractYear", "Week44Hours")>
    Public Property Week44Hours As Byte
        Get
            ' The design-mode check comes first, so a designer never reaches ItemModel or the
            ' lookup.
            If Not Bootstrapper.isDesignMode Then
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Week44Hours
                ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                    Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week44Hours")
                Else
                    ' Gives 0 when neither source exists, as for the other weeks.
                    Return Nothing
                End If
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Byte)
            ' Read before the change so the report carries the value being replaced; a first set
            ' from 0 to 4 reports 0.
            Dim OriginalValue = ItemModel.Week44Hours
            If ChangePropertyValue(ItemModel.Week44Hours, value, "Week44Hours") Then
                RaisePropertyChanged("Week44Hours")
                ItemModel.MarkAsModified()
                ' The item's own Modified flag is set whether or not the item is attached to a
                ' collection.
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("Week44Hours", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Week44Hours_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc("Week44Hours", userLabel) Then
                ' Falls back to the text store under key Week44Hours with default "Week 44Hours".
                userLabel = EnsembleViewModel.GetTextString("Week44Hours", "Week 44Hours")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Week44Hours_Visible As Boolean
        Get
            Dim checkResult = UserCodeCheckVisibility("Week44Hours")
            Select Case checkResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Exclude
                    ' Include from user code shows the field whatever the ViewMode.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Include
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayItem Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Week44Hours_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Week44Hours")
            If userToolTip = "" Then
                ' Prompt used when user code supplies no tooltip text.
                userToolTip = "Enter Week44Hours"
            End If
            Return userToolTip
        End Get
    End Property

    <VSEditor("tblTeacherContractYear", "Week45Hours")>
    Public Property Week45Hours As Byte
        Get
            If Not Bootstrapper.isDesignMode Then
                If ItemModel IsNot Nothing Then
                    ' ItemModel takes precedence even when a lookup is also present, so the lookup
                    ' value is ignored while a model exists.
                    Return ItemModel.Week45Hours
                ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                    Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week45Hours")
                Else
                    Return Nothing
                End If
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Byte)
            ' The setter expects ItemModel to be set; the getter's lookup fallback does not apply
            ' to writes.
            Dim OriginalValue = ItemModel.Week45Hours
            If ChangePropertyValue(ItemModel.Week45Hours, value, "Week45Hours") Then
                RaisePropertyChanged("Week45Hours")
                ' Only when Attached is ParentCollection touched, which lets a collection know one
                ' of its items changed.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("Week45Hours", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Week45Hours_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc("Week45Hours", userLabel) Then
                ' Used only when UserGetLabelDsc reports no user label for Week45Hours.
                userLabel = EnsembleViewModel.GetTextString("Week45Hours", "Week 45Hours")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Week45Hours_Visible As Boolean
        Get
            Dim checkResult = UserCodeCheckVisibility("Week45Hours")
            Select Case checkResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Exclude
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Include
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' With NotSet, DisplayItem and every other view mode both show the field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayItem Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Week45Hours_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Week45Hours")
            If userToolTip = "" Then
                ' The prompt text is built from the column name, not from the label.
                userToolTip = "Enter Week45Hours"
            End If
            Return userToolTip
        End Get
    End Property

    <VSEditor("tblTeacherContractYear", "Week46Hours")>
    Public Property Week46Hours As Byte
        Get
            If Not Bootstrapper.isDesignMode Then
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Week46Hours
                ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                    ' The lookup is consulted only without an ItemModel; the name string must
                    ' match the lookup's field name exactly.
                    Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week46Hours")
                Else
                    Return Nothing
                End If
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Byte)
            ' The old value is taken from ItemModel, not from this property's getter, so the
            ' lookup never supplies it.
            Dim OriginalValue = ItemModel.Week46Hours
            If ChangePropertyValue(ItemModel.Week46Hours, value, "Week46Hours") Then
                RaisePropertyChanged("Week46Hours")
                ItemModel.MarkAsModified()
                ' The collection flag follows the item flag only for attached items.
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("Week46Hours", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Week46Hours_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc("Week46Hours", userLabel) Then
                ' The default caption "Week 46Hours" goes with key Week46Hours.
                userLabel = EnsembleViewModel.GetTextString("Week46Hours", "Week 46Hours")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Week46Hours_Visible As Boolean
        Get
            Dim checkResult = UserCodeCheckVisibility("Week46Hours")
            Select Case checkResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Exclude
                    ' A hidden result from user code wins over any view-mode rule.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Include
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayItem Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Week46Hours_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Week46Hours")
            If userToolTip = "" Then
                ' Falls back to "Enter Week46Hours" when user text is empty or Nothing.
                userToolTip = "Enter Week46Hours"
            End If
            Return userToolTip
        End Get
    End Property

    <VSEditor("tblTeacherContractYear", "Week47Hours")>
    Public Property Week47Hours As Byte
        Get
            ' Outside design mode the value comes from ItemModel, the lookup, or the Byte default
            ' 0, in that order.
            If Not Bootstrapper.isDesignMode Then
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Week47Hours
                ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                    Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week47Hours")
                Else
                    Return Nothing
                End If
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Byte)
            Dim OriginalValue = ItemModel.Week47Hours
            ' PropertyChanged and the flags depend on this call returning True.
            If ChangePropertyValue(ItemModel.Week47Hours, value, "Week47Hours") Then
                RaisePropertyChanged("Week47Hours")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                ' Set after the parent collection, so both flags hold True by the time
                ' PropertyModified runs.
                Modified = True

                PropertyModified("Week47Hours", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Week47Hours_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc("Week47Hours", userLabel) Then
                ' The user label is tried first; this text-store lookup is the fallback for
                ' Week47Hours.
                userLabel = EnsembleViewModel.GetTextString("Week47Hours", "Week 47Hours")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Week47Hours_Visible As Boolean
        Get
            Dim checkResult = UserCodeCheckVisibility("Week47Hours")
            ' Only the three named results are handled; anything else reaches the final return and
            ' hides the field.
            Select Case checkResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Exclude
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Include
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayItem Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Week47Hours_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Week47Hours")
            If userToolTip = "" Then
                ' Default prompt for an empty or Nothing user tooltip.
                userToolTip = "Enter Week47Hours"
            End If
            Return userToolTip
        End Get
    End Property

    <VSEditor("tblTeacherContractYear", "Week48Hours")>
    Public Property Week48Hours As Byte
        Get
            If Not Bootstrapper.isDesignMode Then
                If ItemModel IsNot Nothing Then
                    ' ItemModel's stored Byte is returned directly.
                    Return ItemModel.Week48Hours
                ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                    Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week48Hours")
                Else
                    Return Nothing
                End If
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Byte)
            Dim OriginalValue = ItemModel.Week48Hours
            ' The column name passed here must be the same one raised in PropertyChanged, so
            ' bindings refresh the right field.
            If ChangePropertyValue(ItemModel.Week48Hours, value, "Week48Hours") Then
                RaisePropertyChanged("Week48Hours")
                ' Model-level dirty mark, kept apart from the view-model flags.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("Week48Hours", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Week48Hours_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc("Week48Hours", userLabel) Then
                ' Caption fallback for key Week48Hours is "Week 48Hours".
                userLabel = EnsembleViewModel.GetTextString("Week48Hours", "Week 48Hours")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Week48Hours_Visible As Boolean
        Get
            Dim checkResult = UserCodeCheckVisibility("Week48Hours")
            Select Case checkResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Exclude
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Include
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayItem Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Runs only when user code returns an unhandled result, and then the field is hidden.
            Return False
        End Get
    End Property

    Public ReadOnly Property Week48Hours_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Week48Hours")
            If userToolTip = "" Then
                ' Prompt "Enter Week48Hours" replaces an empty or Nothing user tooltip.
                userToolTip = "Enter Week48Hours"
            End If
            Return userToolTip
        End Get
    End Property

    <VSEditor("tblTeacherContractYear", "Week49Hours")>
    Public Property Week49Hours As Byte
        Get
            ' The sample value 1 is returned in design mode without touching any model.
            If Not Bootstrapper.isDesignMode Then
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Week49Hours
                ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                    Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week49Hours")
                Else
                    Return Nothing
                End If
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Byte)
            ' Captures the pre-change value: setting 2 over 7 reports 7 to PropertyModified.
            Dim OriginalValue = ItemModel.Week49Hours
            If ChangePropertyValue(ItemModel.Week49Hours, value, "Week49Hours") Then
                RaisePropertyChanged("Week49Hours")
                ItemModel.MarkAsModified()
                ' Marks the item changed; this is set even when the item is detached.
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("Week49Hours", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Week49Hours_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc("Week49Hours", userLabel) Then
                ' Falls back to "Week 49Hours" under key Week49Hours.
                userLabel = EnsembleViewModel.GetTextString("Week49Hours", "Week 49Hours")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Week49Hours_Visible As Boolean
        Get
            Dim checkResult = UserCodeCheckVisibility("Week49Hours")
            Select Case checkResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Exclude
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Include
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' The DisplayItem branch and the other branch agree, so NotSet always shows
                    ' the field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayItem Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Week49Hours_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Week49Hours")
            If userToolTip = "" Then
                ' Tooltip fallback for Week49Hours.
                userToolTip = "Enter Week49Hours"
            End If
            Return userToolTip
        End Get
    End Property

    <VSEditor("tblTeacherContractYear", "Week50Hours")>
    Public Property Week50Hours As Byte
        Get
            If Not Bootstrapper.isDesignMode Then
                If ItemModel IsNot Nothing Then
                    ' Reads the model's Week50Hours directly when a model is present.
                    Return ItemModel.Week50Hours
                ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                    Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week50Hours")
                Else
                    Return Nothing
                End If
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Byte)
            Dim OriginalValue = ItemModel.Week50Hours
            ' A Byte value in range 0 to 255 arrives here; ChangePropertyValue decides whether it
            ' counts as a change.
            If ChangePropertyValue(ItemModel.Week50Hours, value, "Week50Hours") Then
                RaisePropertyChanged("Week50Hours")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                ' Reports the column, the value replaced and True once all flags are set.
                PropertyModified("Week50Hours", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Week50Hours_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc("Week50Hours", userLabel) Then
                ' The text store is asked only when no user label exists, with default "Week
                ' 50Hours".
                userLabel = EnsembleViewModel.GetTextString("Week50Hours", "Week 50Hours")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Week50Hours_Visible As Boolean
        Get
            Dim checkResult = UserCodeCheckVisibility("Week50Hours")
            Select Case checkResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Exclude
                    Return False
                ' An explicit Include from user code shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Include
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayItem Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Week50Hours_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Week50Hours")
            If userToolTip = "" Then
                ' Built-in prompt used when user code supplies nothing.
                userToolTip = "Enter Week50Hours"
            End If
            Return userToolTip
        End Get
    End Property

    <VSEditor("tblTeacherContractYear", "Week51Hours")>
    Public Property Week51Hours As Byte
        Get
            If Not Bootstrapper.isDesignMode Then
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Week51Hours
                ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                    ' The lookup read for Week51Hours, used only when ItemModel is Nothing.
                    Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week51Hours")
                Else
                    Return Nothing
                End If
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Byte)
            ' The original value must be read before ChangePropertyValue or the report would carry
            ' the new value.
            Dim OriginalValue = ItemModel.Week51Hours
            If ChangePropertyValue(ItemModel.Week51Hours, value, "Week51Hours") Then
                RaisePropertyChanged("Week51Hours")
                ItemModel.MarkAsModified()
                ' Attached guards the ParentCollection access, so an item outside a collection
                ' never touches it.
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("Week51Hours", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Week51Hours_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc("Week51Hours", userLabel) Then
                ' Caption fallback "Week 51Hours" for key Week51Hours.
                userLabel = EnsembleViewModel.GetTextString("Week51Hours", "Week 51Hours")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Week51Hours_Visible As Boolean
        Get
            Dim checkResult = UserCodeCheckVisibility("Week51Hours")
            Select Case checkResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Exclude
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Include
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' Both branches show the field, so the view mode has no effect here.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayItem Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Week51Hours_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Week51Hours")
            If userToolTip = "" Then
                ' Falls back to "Enter Week51Hours".
                userToolTip = "Enter Week51Hours"
            End If
            Return userToolTip
        End Get
    End Property

    <VSEditor("tblTeacherContractYear", "Week52Hours")>
    Public Property Week52Hours As Byte
        Get
            ' Same priority as the other weeks: design value, then ItemModel, then lookup, then 0.
            If Not Bootstrapper.isDesignMode Then
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Week52Hours
                ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                    Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week52Hours")
                Else
                    ' Byte default 0 when no source exists.
                    Return Nothing
                End If
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Byte)
            ' Setting requires ItemModel; writing 9 over 9 changes nothing, while 9 over 4 reports
            ' 4.
            Dim OriginalValue = ItemModel.Week52Hours
            If ChangePropertyValue(ItemModel.Week52Hours, value, "Week52Hours") Then
                RaisePropertyChanged("Week52Hours")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                ' The last step of a real change, run after every flag is set.
                PropertyModified("Week52Hours", OriginalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Week52Hours_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc("Week52Hours", userLabel) Then
                ' Caption fallback is "Week 52Hours" for key Week52Hours.
                userLabel = EnsembleViewModel.GetTextString("Week52Hours", "Week 52Hours")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Week52Hours_Visible As Boolean
        Get
            ' User code decides first, and NotSet falls through to showing the field.
            Dim checkResult = UserCodeCheckVisibility("Week52Hours")
            Select Case checkResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Exclude
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Include
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayItem Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Hides the field only for a result outside the three handled cases.
            Return False
        End Get
    End Property

    Public ReadOnly Property Week52Hours_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Week52Hours")
            If userToolTip = "" Then
                ' Prompt used when the user tooltip for Week52Hours is empty or Nothing.
                userToolTip = "Enter Week52Hours"
            End If
            Return userToolTip
        End Get
    End Property

End Class
