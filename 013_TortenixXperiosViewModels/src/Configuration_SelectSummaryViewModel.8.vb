' Exposes one Decimal and many Boolean columns of tblConfiguration from ItemModel to data binding,
' and gives each a label, a visibility flag and a tooltip. Getters read ItemModel directly and
' fall back to fixed values in design mode or when no model is loaded. Setters pass the write
' through ChangePropertyValue and raise PropertyChanged only when it reports a change. After that,
' every setter sets the modified flags on the model, on the item and, when the item is attached,
' on the parent collection. Label, tooltip and formatted text first try a per-field override
' method and otherwise use XperiosLanguage strings.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class Configuration_SelectSummaryViewModel
    Inherits ListItemBaseViewModel

#Region "Properties"

    ''' <summary>
    ''' Decides whether the UsePupilExams field is shown: a Hide or Show answer from
    ''' UserCodeCheckVisibility settles it, and Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property UsePupilExams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UsePupilExams")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Every ViewMode case is empty, so Add, Edit, View and any other mode all fall
                    ' through to Return True; the mode never changes this field's visibility.
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                    End Select
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
            ' Notspecified.
            Return False
        End Get
    End Property
    Public ReadOnly Property UsePupilExams_ToolTip As String
        Get
            ' In Visual Basic a Nothing string compares equal to "", so the language lookup below
            ' runs whether UserDefinedToolTip returns Nothing or an empty string.
            Dim Result As String = UserDefinedToolTip("UsePupilExams")
            If Result = "" Then
                ' The tooltip key is the property name plus "_ToolTip", passed along with the
                ' English wording "Enter Use Pupil Exams".
                Result = XperiosLanguage.GetLanguageString("UsePupilExams_ToolTip", "Enter Use Pupil Exams")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute links this property to the UsePupilPremium column of
    ''' tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "UsePupilPremium")>
    Public Property UsePupilPremium As Boolean
        Get
            ' In the designer the getter returns a fixed False and never reads ItemModel, which
            ' may not exist there.
            If IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.UsePupilPremium
            Else
                ' An item with no model shows the option as cleared instead of failing on a
                ' Nothing reference.
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' Without a model the assignment does nothing: no value is stored, no flag changes and
            ' no event fires.
            If Me.ItemModel IsNot Nothing Then
                ' The value is read before ChangePropertyValue runs, so PropertyModified gets the
                ' value from before the edit. For example, ticking the box passes False here.
                Dim OldValue As Boolean = Me.ItemModel.UsePupilPremium
                ' The setter never assigns ItemModel.UsePupilPremium itself; any write happens
                ' inside ChangePropertyValue, and only its True result raises PropertyChanged for
                ' bindings.
                If ChangePropertyValue(Me.ItemModel.UsePupilPremium, Value, "UsePupilPremium") Then
                    RaisePropertyChanged("UsePupilPremium")
                End If
                ' These flag updates run whether or not ChangePropertyValue reported a change.
                ' Assigning the current value again still marks the model, the item and, if
                ' attached, the parent collection as modified.
                Me.ItemModel.MarkAsModified()
                ' Only an attached item touches ParentCollection; a detached item records the
                ' change on itself and its model alone.
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Called last, after all modified flags are set, with the field name and the value
                ' captured before the change.
                PropertyModified(Of Boolean)("UsePupilPremium", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc fills LabelDsc by reference and returns True when it supplies a caption. The
    ''' empty Then branch keeps that caption, and a False result falls through to the language
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property UsePupilPremium_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("UsePupilPremium", LabelDsc) Then
            Else
                ' The label key is the bare property name, while the tooltip key adds "_ToolTip",
                ' so the two texts never share a language entry.
                LabelDsc = XperiosLanguage.GetLanguageString("UsePupilPremium", "Use Pupil Premium")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Same rule as UsePupilExams_Visible: Hide and Show overrides decide, and Notspecified shows
    ''' the field in every ViewMode.
    ''' </summary>
    Public ReadOnly Property UsePupilPremium_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UsePupilPremium")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The override from UserDefinedToolTip is used only when it is non-empty; otherwise the
    ''' tooltip is "UsePupilPremium_ToolTip" looked up with the wording "Enter Use Pupil Premium".
    ''' </summary>
    Public ReadOnly Property UsePupilPremium_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("UsePupilPremium")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("UsePupilPremium_ToolTip", "Enter Use Pupil Premium")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Follows the same read, write and flag path as UsePupilPremium, bound to the UseRemission
    ''' column.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseRemission")>
    Public Property UseRemission As Boolean
        Get
            ' Design mode and a missing model both give False, so designer previews and unloaded
            ' items show the option cleared.
            If IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.UseRemission
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' Assignments made before a model is attached are dropped, not queued; the value must
            ' be set again once ItemModel exists.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = Me.ItemModel.UseRemission
                ' PropertyChanged for UseRemission fires only on a reported change, but the
                ' modified flags below are set on every assignment.
                If ChangePropertyValue(Me.ItemModel.UseRemission, Value, "UseRemission") Then
                    RaisePropertyChanged("UseRemission")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' For an edit from True to False, OldValue is True because it was read before
                ' ChangePropertyValue.
                PropertyModified(Of Boolean)("UseRemission", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseRemission_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A True return keeps whatever caption UserGetLabelDsc wrote; only a False return uses
            ' the "Use Remission" language string.
            If UserGetLabelDsc("UseRemission", LabelDsc) Then
            Else
                LabelDsc = XperiosLanguage.GetLanguageString("UseRemission", "Use Remission")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property UseRemission_Visible As Boolean
        Get
            ' An override can hide or show UseRemission regardless of mode; with Notspecified the
            ' nested mode check has no effect and the field is visible.
            Select Case UserCodeCheckVisibility("UseRemission")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                    End Select
                    Return True
            End Select
            ' The final False is only for override values outside the three handled cases.
            Return False
        End Get
    End Property
    Public ReadOnly Property UseRemission_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("UseRemission")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("UseRemission_ToolTip", "Enter Use Remission")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Maps the UsersDefaultToBusinessEmail column; the getter and setter behave like those of the
    ''' other Boolean flags in this class.
    ''' </summary>
    <VSEditor("tblConfiguration", "UsersDefaultToBusinessEmail")>
    Public Property UsersDefaultToBusinessEmail As Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.UsersDefaultToBusinessEmail
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = Me.ItemModel.UsersDefaultToBusinessEmail
                ' ChangePropertyValue gets the property name so it can identify the field; its
                ' Boolean result controls only the PropertyChanged event.
                If ChangePropertyValue(Me.ItemModel.UsersDefaultToBusinessEmail, Value, "UsersDefaultToBusinessEmail") Then
                    RaisePropertyChanged("UsersDefaultToBusinessEmail")
                End If
                ' The model is marked as modified before the item and the parent collection, and
                ' PropertyModified runs only after all of these flags are set.
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Boolean)("UsersDefaultToBusinessEmail", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UsersDefaultToBusinessEmail_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("UsersDefaultToBusinessEmail", LabelDsc) Then
            Else
                ' The label uses the key "UsersDefaultToBusinessEmail" with the wording "Users
                ' Default To Business Email".
                LabelDsc = XperiosLanguage.GetLanguageString("UsersDefaultToBusinessEmail", "Users Default To Business Email")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property UsersDefaultToBusinessEmail_Visible As Boolean
        Get
            ' Visibility here ignores whether the flag is True or False; only the override result
            ' matters.
            Select Case UserCodeCheckVisibility("UsersDefaultToBusinessEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UsersDefaultToBusinessEmail_ToolTip As String
        Get
            ' A non-empty override tooltip replaces the language text completely; the two are
            ' never combined.
            Dim Result As String = UserDefinedToolTip("UsersDefaultToBusinessEmail")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("UsersDefaultToBusinessEmail_ToolTip", "Enter Users Default To Business Email")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Maps the UseSEN column. As with the other flags, design mode and a missing model both read
    ''' as False.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseSEN")>
    Public Property UseSEN As Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.UseSEN
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = Me.ItemModel.UseSEN
                ' When ChangePropertyValue returns False, the UseSEN binding is not notified, but
                ' the modified flags are still set below.
                If ChangePropertyValue(Me.ItemModel.UseSEN, Value, "UseSEN") Then
                    RaisePropertyChanged("UseSEN")
                End If
                Me.ItemModel.MarkAsModified()
                ' Attached is fixed by the constructor, so whether the parent collection is
                ' flagged depends on how this item was created.
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Boolean)("UseSEN", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseSEN_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc can return True and leave LabelDsc as "", which gives an empty
            ' caption with no language fallback.
            If UserGetLabelDsc("UseSEN", LabelDsc) Then
            Else
                LabelDsc = XperiosLanguage.GetLanguageString("UseSEN", "Use SEN")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property UseSEN_Visible As Boolean
        Get
            ' A Show override displays UseSEN even in modes where Notspecified would also show it;
            ' only a Hide override ever hides it.
            Select Case UserCodeCheckVisibility("UseSEN")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseSEN_ToolTip As String
        Get
            ' Because Nothing equals "" in this comparison, an override that returns Nothing also
            ' falls back to "UseSEN_ToolTip".
            Dim Result As String = UserDefinedToolTip("UseSEN")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("UseSEN_ToolTip", "Enter Use SEN")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Maps the UseShareInfo column with the same Boolean read and write path.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseShareInfo")>
    Public Property UseShareInfo As Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.UseShareInfo
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' The ItemModel check guards every step of the setter, including the parent-collection
            ' flag.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = Me.ItemModel.UseShareInfo
                If ChangePropertyValue(Me.ItemModel.UseShareInfo, Value, "UseShareInfo") Then
                    RaisePropertyChanged("UseShareInfo")
                End If
                Me.ItemModel.MarkAsModified()
                ' Detached items, created with Attach set to False, never set
                ' ParentCollection.Modified.
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Boolean)("UseShareInfo", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseShareInfo_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The override is asked first on every read; the caption is not cached, so a changed
            ' override takes effect on the next binding refresh.
            If UserGetLabelDsc("UseShareInfo", LabelDsc) Then
            Else
                LabelDsc = XperiosLanguage.GetLanguageString("UseShareInfo", "Use Share Info")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property UseShareInfo_Visible As Boolean
        Get
            ' Follows the shared visibility rule: Hide gives False, and Show or Notspecified gives
            ' True.
            Select Case UserCodeCheckVisibility("UseShareInfo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseShareInfo_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("UseShareInfo")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("UseShareInfo_ToolTip", "Enter Use Share Info")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Maps the UseSubsidy column; the getter returns False in design mode before it checks
    ''' ItemModel.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseSubsidy")>
    Public Property UseSubsidy As Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.UseSubsidy
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = Me.ItemModel.UseSubsidy
                ' The return value only decides the PropertyChanged event; the modified flags and
                ' PropertyModified run either way.
                If ChangePropertyValue(Me.ItemModel.UseSubsidy, Value, "UseSubsidy") Then
                    RaisePropertyChanged("UseSubsidy")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Boolean)("UseSubsidy", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseSubsidy_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("UseSubsidy", LabelDsc) Then
            Else
                ' Without an override, the caption comes from the language key "UseSubsidy" with
                ' the wording "Use Subsidy".
                LabelDsc = XperiosLanguage.GetLanguageString("UseSubsidy", "Use Subsidy")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property UseSubsidy_Visible As Boolean
        Get
            ' ViewMode is checked only in the Notspecified branch, and there every mode leads to
            ' True.
            Select Case UserCodeCheckVisibility("UseSubsidy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseSubsidy_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("UseSubsidy")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("UseSubsidy_ToolTip", "Enter Use Subsidy")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Maps the UseTeacherBreakAllowance column with the shared Boolean read and write path.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseTeacherBreakAllowance")>
    Public Property UseTeacherBreakAllowance As Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.UseTeacherBreakAllowance
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = Me.ItemModel.UseTeacherBreakAllowance
                ' As in the other setters, OldValue was read before this call, so PropertyModified
                ' gets the value from before the edit.
                If ChangePropertyValue(Me.ItemModel.UseTeacherBreakAllowance, Value, "UseTeacherBreakAllowance") Then
                    RaisePropertyChanged("UseTeacherBreakAllowance")
                End If
                Me.ItemModel.MarkAsModified()
                ' The parent collection's Modified flag is set for attached items only;
                ' Me.Modified is set in either case.
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Boolean)("UseTeacherBreakAllowance", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseTeacherBreakAllowance_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("UseTeacherBreakAllowance", LabelDsc) Then
            Else
                LabelDsc = XperiosLanguage.GetLanguageString("UseTeacherBreakAllowance", "Use Teacher Break Allowance")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property UseTeacherBreakAllowance_Visible As Boolean
        Get
            ' A Hide override hides this field in every ViewMode; without one it is always
            ' visible.
            Select Case UserCodeCheckVisibility("UseTeacherBreakAllowance")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseTeacherBreakAllowance_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("UseTeacherBreakAllowance")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("UseTeacherBreakAllowance_ToolTip", "Enter Use Teacher Break Allowance")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Maps the UseTeacherContracts column; its getter falls back to False like every other flag
    ''' here.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseTeacherContracts")>
    Public Property UseTeacherContracts As Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.UseTeacherContracts
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = Me.ItemModel.UseTeacherContracts
                ' Only a True result notifies bindings of UseTeacherContracts; the later flag
                ' updates do not depend on it.
                If ChangePropertyValue(Me.ItemModel.UseTeacherContracts, Value, "UseTeacherContracts") Then
                    RaisePropertyChanged("UseTeacherContracts")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Boolean)("UseTeacherContracts", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseTeacherContracts_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A True result keeps the caption that UserGetLabelDsc supplied, with no language
            ' lookup.
            If UserGetLabelDsc("UseTeacherContracts", LabelDsc) Then
            Else
                LabelDsc = XperiosLanguage.GetLanguageString("UseTeacherContracts", "Use Teacher Contracts")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property UseTeacherContracts_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseTeacherContracts")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseTeacherContracts_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("UseTeacherContracts")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("UseTeacherContracts_ToolTip", "Enter Use Teacher Contracts")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Maps the UseTeacherTravelAllowance column with the same Boolean read and write path.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseTeacherTravelAllowance")>
    Public Property UseTeacherTravelAllowance As Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.UseTeacherTravelAllowance
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = Me.ItemModel.UseTeacherTravelAllowance
                ' PropertyChanged for UseTeacherTravelAllowance depends on ChangePropertyValue,
                ' but MarkAsModified does not.
                If ChangePropertyValue(Me.ItemModel.UseTeacherTravelAllowance, Value, "UseTeacherTravelAllowance") Then
                    RaisePropertyChanged("UseTeacherTravelAllowance")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Boolean)("UseTeacherTravelAllowance", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseTeacherTravelAllowance_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("UseTeacherTravelAllowance", LabelDsc) Then
            Else
                LabelDsc = XperiosLanguage.GetLanguageString("UseTeacherTravelAllowance", "Use Teacher Travel Allowance")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property UseTeacherTravelAllowance_Visible As Boolean
        Get
            ' Only the override result matters, so this field's visibility never depends on its
            ' own value.
            Select Case UserCodeCheckVisibility("UseTeacherTravelAllowance")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseTeacherTravelAllowance_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("UseTeacherTravelAllowance")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("UseTeacherTravelAllowance_ToolTip", "Enter Use Teacher Travel Allowance")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Maps the UseVAT column; design mode and a missing model read as False.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseVAT")>
    Public Property UseVAT As Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.UseVAT
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = Me.ItemModel.UseVAT
                ' The value the binding shows after this call is whatever ChangePropertyValue left
                ' in ItemModel.UseVAT, because the getter reads the model directly.
                If ChangePropertyValue(Me.ItemModel.UseVAT, Value, "UseVAT") Then
                    RaisePropertyChanged("UseVAT")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Boolean)("UseVAT", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseVAT_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("UseVAT", LabelDsc) Then
            Else
                LabelDsc = XperiosLanguage.GetLanguageString("UseVAT", "Use VAT")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property UseVAT_Visible As Boolean
        Get
            ' Shares the Hide, Show and Notspecified handling of the other Boolean fields.
            Select Case UserCodeCheckVisibility("UseVAT")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseVAT_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("UseVAT")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("UseVAT_ToolTip", "Enter Use VAT")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean flags, this maps a Decimal column and has a companion _Formatted text
    ''' property that is kept in step by the setter.
    ''' </summary>
    <VSEditor("tblConfiguration", "WriteOffLimit")>
    Public Property WriteOffLimit As Decimal
        Get
            If IsDesignMode Then
                ' Design mode shows 1, not 0, so designer previews show a non-zero limit and
                ' WriteOffLimit_Visible keeps the field visible even in Add mode.
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.WriteOffLimit
            Else
                ' Nothing converts to the Decimal default 0, so an item with no model reports a
                ' zero limit.
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = Me.ItemModel.WriteOffLimit
                If ChangePropertyValue(Me.ItemModel.WriteOffLimit, Value, "WriteOffLimit") Then
                    RaisePropertyChanged("WriteOffLimit")
                    ' WriteOffLimit_Formatted is derived from this value, so it is notified as
                    ' well; otherwise a bound formatted label would keep showing the old amount.
                    RaisePropertyChanged("WriteOffLimit_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old Decimal value, read before ChangePropertyValue, is passed on here after
                ' all modified flags are set.
                PropertyModified(Of Decimal)("WriteOffLimit", OldValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property WriteOffLimit_Formatted As String
        Get
            Dim Result As String = ""
            ' A True return from UserGetFormattedValue keeps the text it wrote into Result; False
            ' applies the default currency format below.
            If UserGetFormattedValue("WriteOffLimit", Result) Then
            Else
                ' "{0:c}" formats the value as currency in the current culture. For example,
                ' 1234.5 under en-US gives "$1,234.50", and an item with no model shows "$0.00".
                Result = String.Format("{0:c}", WriteOffLimit)
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property WriteOffLimit_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("WriteOffLimit", LabelDsc) Then
            Else
                LabelDsc = XperiosLanguage.GetLanguageString("WriteOffLimit", "Write Off Limit")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property WriteOffLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WriteOffLimit")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Unlike the flag fields, Add mode hides the limit while it is zero. A new
                    ' item whose model holds 0 gives False, while 250 gives True; Edit, View and
                    ' any other mode always show it.
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            If WriteOffLimit = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the override returns a value other than Hide, Show or
            ' Notspecified.
            Return False
        End Get
    End Property
    Public ReadOnly Property WriteOffLimit_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("WriteOffLimit")
            If Result = "" Then
                ' The tooltip falls back to the key "WriteOffLimit_ToolTip" and does not depend on
                ' the formatted value.
                Result = XperiosLanguage.GetLanguageString("WriteOffLimit_ToolTip", "Enter Write Off Limit")
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Attach decides whether the item joins its parent's list and whether later setters flag the
    ''' parent collection as modified.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Configuration_SelectSummaryViewModelCollection, ByVal Attach As Boolean)
        ' In the designer no parent is assigned and the item is added to no list, so members that
        ' go through ParentCollection, such as RootViewModel, find none there.
        If Not IsDesignMode Then
            ' The parent is stored before the attach step, which reaches VmList through
            ' Me.ParentCollection.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                ' Attaching adds this item to the parent's VmList as soon as it is constructed,
                ' before InitialiseViewModel runs.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' Set on every path through the constructor, including design mode, so InitialiseViewModel
        ' runs with ItemTypeDsc already assigned.
        Me.ItemTypeDsc = "Configuration_SelectSummarys"
        InitialiseViewModel()
    End Sub
#End Region

#Region "Base ItemModel"
    ''' <summary>
    ''' The root is not stored on the item but found through the parent collection on each read; an
    ''' item without a parent returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property
#End Region

End Class
