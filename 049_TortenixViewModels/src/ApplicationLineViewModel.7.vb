' Exposes the fields of one application line's ItemModel to bindings as view-model properties,
' each with companion label, visibility and tooltip properties, plus an IsChecked switch for each
' of the six Disability Guid fields. Getters return fixed values in design mode and defaults when
' ItemModel is Nothing. Setters write through ChangePropertyValue, then mark the model, this item
' and, when attached, its Parentcollection as modified, and finally call PropertyModified with the
' old value. Labels, visibility and tooltips each ask a user hook first and fall back to built-in
' text or rules. DisabilityNote alone is loaded lazily through ReadDisabilityNote.
Partial Public Class ApplicationLineViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "VIEWMODEL PROPERTIES"

#Region "ApplicationLine Properties"

    ''' gets / sets Free School Meals - Property Linked to Model 
    <Tortenix.Core.VSEditor("tblApplicationLine", "FreeSchoolMeals")>
    Public Property FreeSchoolMeals() As Boolean
        Get
            ' Design mode is checked before ItemModel, so the designer gets a value even with no
            ' model loaded. With no model, the field reads as False.
            If isDesignMode Then Return False
            If ItemModel Is Nothing Then Return False
            Return ItemModel.FreeSchoolMeals
        End Get
        Set(value As Boolean)
            ' The old value is captured before ChangePropertyValue writes the new one, so
            ' PropertyModified receives the previous value. Moving this line after the write would
            ' report the new value as the old one. ItemModel must be set before assigning, because
            ' it is read here without a Nothing check.
            Dim oldValue = ItemModel.FreeSchoolMeals
            ' RaisePropertyChanged fires only when ChangePropertyValue returns True. The modified
            ' flags below are set on every assignment, including one that repeats the current
            ' value.
            If ChangePropertyValue(ItemModel.FreeSchoolMeals, value, "FreeSchoolMeals") Then RaisePropertyChanged("FreeSchoolMeals")
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is attached. A detached item
            ' records the change on itself and its model alone.
            If (Me.Attached) Then
                Parentcollection.Modified = True
            End If
            Me.Modified = True
            ' PropertyModified is called last, after every flag is set, so anything it triggers
            ' sees the item already marked as modified.
            PropertyModified("FreeSchoolMeals", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property FreeSchoolMeals_Label As String
        Get
            Dim result = ""
            ' The user hook gets first say. When UserGetLabelDsc returns True, result is returned
            ' as it stands after the call. Otherwise the text comes from
            ' EnsembleViewModel.GetTextString, keyed by the property name, with the spaced display
            ' text also passed.
            If Not UserGetLabelDsc("FreeSchoolMeals", result) Then
                result = EnsembleViewModel.GetTextString("FreeSchoolMeals", "Free School Meals")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property FreeSchoolMeals_Visible As Boolean
        Get
            ' UserCodeCheckVisibility decides first. ForceHidden and ForceShow override
            ' everything, ShowIfNotNull applies the per-field rule, and any other value hides the
            ' field.
            Select Case UserCodeCheckVisibility("FreeSchoolMeals")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHidden : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotNull
                    ' Both branches return True, so under ShowIfNotNull this Boolean field is
                    ' shown in every view mode, Summary included.
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Summary Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FreeSchoolMeals_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("FreeSchoolMeals")
            ' In Visual Basic, comparing a string with "" is also True when the string is Nothing.
            ' So a missing user tooltip falls back to the generated text, which uses the raw
            ' property name rather than the spaced label.
            If (result = "") Then
                result = "Enter FreeSchoolMeals"
            End If
            Return result
        End Get
    End Property


    ''' gets / sets SEN - Property Linked to Model 
    <Tortenix.Core.VSEditor("tblApplicationLine", "SEN", MaxLength:=4)>
    Public Property SEN() As String
        Get
            ' In design mode a fixed descriptive string is returned. With no model the getter
            ' returns Nothing rather than an empty string.
            If isDesignMode Then Return "(SEN Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.SEN
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored: the value does not change, no flags are set and
            ' PropertyModified is not called. An empty string, by contrast, goes through the full
            ' write path.
            If value Is Nothing Then Exit Property
            Dim oldValue = ItemModel.SEN
            If ChangePropertyValue(ItemModel.SEN, value, "SEN") Then RaisePropertyChanged("SEN")
            ItemModel.MarkAsModified()
            If (Me.Attached) Then
                Parentcollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("SEN", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property SEN_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("SEN", result) Then
                result = EnsembleViewModel.GetTextString("SEN", "SEN")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property SEN_Visible As Boolean
        Get
            ' SEN follows the same visibility hook and fallback rules as the other fields. Only
            ' its ShowIfNotNull branch differs, because it looks at the value.
            Select Case UserCodeCheckVisibility("SEN")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHidden : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotNull
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' SEN = "" is also True when SEN is Nothing. So in Summary mode the field
                        ' is hidden both for an empty code and when ItemModel is Nothing. Other
                        ' view modes always show it.
                        If SEN = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SEN_ToolTip As String
        Get
            ' The tooltip falls back to the same "Enter" plus property-name text whenever the hook
            ' yields Nothing or an empty string.
            Dim result = UserDefinedToolTip("SEN")
            If (result = "") Then
                result = "Enter SEN"
            End If
            Return result
        End Get
    End Property


    ''' gets / sets Looked After Child - Property Linked to Model 
    <Tortenix.Core.VSEditor("tblApplicationLine", "LookedAfterChild")>
    Public Property LookedAfterChild() As Boolean
        Get
            If isDesignMode Then Return False
            ' With no model the flag reads as False, the same as an unset value. Bindings
            ' therefore cannot tell a missing model from a cleared checkbox.
            If ItemModel Is Nothing Then Return False
            Return ItemModel.LookedAfterChild
        End Get
        Set(value As Boolean)
            ' The write sequence matches FreeSchoolMeals: the old value is captured first, the
            ' flags are set on every assignment, and PropertyModified is called last.
            Dim oldValue = ItemModel.LookedAfterChild
            If ChangePropertyValue(ItemModel.LookedAfterChild, value, "LookedAfterChild") Then RaisePropertyChanged("LookedAfterChild")
            ItemModel.MarkAsModified()
            If (Me.Attached) Then
                Parentcollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("LookedAfterChild", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property LookedAfterChild_Label As String
        Get
            Dim result = ""
            ' The fallback display text is spaced ("Looked After Child"), while the lookup key
            ' stays the property name.
            If Not UserGetLabelDsc("LookedAfterChild", result) Then
                result = EnsembleViewModel.GetTextString("LookedAfterChild", "Looked After Child")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LookedAfterChild")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHidden : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotNull
                    ' As with FreeSchoolMeals, a Boolean is never treated as empty, so
                    ' ShowIfNotNull shows it in Summary mode too.
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Summary Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LookedAfterChild_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("LookedAfterChild")
            If (result = "") Then
                result = "Enter LookedAfterChild"
            End If
            Return result
        End Get
    End Property


    ''' gets / sets DisabilityNote - Property Linked to Model 
    <Tortenix.Core.VSEditor("tblApplicationLine", "DisabilityNote", MaxLength:=10000)>
    Public Property DisabilityNote() As String
        Get
            If isDesignMode Then Return "(DisabilityNote Value)"
            If ItemModel Is Nothing Then Return Nothing
            ' Lazy load: for any ObjectState other than Created, the note is fetched on first read
            ' through ReadDisabilityNote. The _Read flag stops further fetches once the note is
            ' loaded. The _Reading flag stops a second fetch while one is under way, for example
            ' when a binding reads the property again during the fetch. A Created item skips the
            ' fetch and returns the in-memory value.
            If Me.ObjectState <> Tortenix.Xperios.Core.DataEnums.ObjectStateEnum.Created Then
                If Not ItemModel.DisabilityNote_Read AndAlso Not ItemModel.DisabilityNote_Reading Then Me.ReadDisabilityNote()
            End If
            Return ItemModel.DisabilityNote
        End Get
        Set(value As String)
            ' Nothing is ignored, as for SEN. oldValue is read from ItemModel directly, not
            ' through the getter, so no fetch is triggered here. If the note has not been read
            ' yet, the reported old value is whatever the model held at that point.
            If value Is Nothing Then Exit Property
            Dim oldValue = ItemModel.DisabilityNote
            If ChangePropertyValue(ItemModel.DisabilityNote, value, "DisabilityNote") Then RaisePropertyChanged("DisabilityNote")
            ' Unlike the other fields, the note also sets its own DisabilityNote_Modified flag
            ' alongside the model-wide MarkAsModified.
            ItemModel.DisabilityNote_Modified = True
            ItemModel.MarkAsModified()
            If (Me.Attached) Then
                Parentcollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("DisabilityNote", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property DisabilityNote_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("DisabilityNote", result) Then
                result = EnsembleViewModel.GetTextString("DisabilityNote", "Disability Note")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the common hook order. Only the Summary branch inspects the note's
    ''' content.
    ''' </summary>
    Public ReadOnly Property DisabilityNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisabilityNote")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHidden : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotNull
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' This check reads DisabilityNote through its getter. So evaluating
                        ' visibility in Summary mode can itself call ReadDisabilityNote for a note
                        ' not yet loaded.
                        If DisabilityNote = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DisabilityNote_ToolTip As String
        Get
            ' The tooltip falls back to "Enter DisabilityNote" when no user text is supplied.
            Dim result = UserDefinedToolTip("DisabilityNote")
            If (result = "") Then
                result = "Enter DisabilityNote"
            End If
            Return result
        End Get
    End Property


    ''' gets / sets Disability 1 - Property Linked to Model 
    <Tortenix.Core.VSEditor("tblApplicationLine", "Disability1")>
    Public Property Disability1() As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' The value is returned when the model holds one, and Nothing otherwise, so the result
            ' always equals ItemModel.Disability1. An unset field yields Nothing, with HasValue
            ' False.
            If ItemModel.Disability1.HasValue Then Return ItemModel.Disability1
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Nothing is not filtered out here as it is for the string fields. Assigning Nothing
            ' clears the Guid and runs the full modification path, which is how
            ' Disability1_IsChecked clears the field.
            Dim oldValue = ItemModel.Disability1
            If ChangePropertyValue(ItemModel.Disability1, value, "Disability1") Then RaisePropertyChanged("Disability1")
            ItemModel.MarkAsModified()
            If (Me.Attached) Then
                Parentcollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Disability1", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property Disability1_Label As String
        Get
            Dim result = ""
            ' The label follows the common rule: the user hook first, then GetTextString with the
            ' spaced text "Disability 1".
            If Not UserGetLabelDsc("Disability1", result) Then
                result = EnsembleViewModel.GetTextString("Disability1", "Disability 1")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A derived switch with no storage of its own. It is checked exactly when Disability1 holds a
    ''' Guid, and reads False when ItemModel is Nothing, because the getter then returns Nothing.
    ''' </summary>
    Public Property Disability1_IsChecked As Boolean
        Get
            Return Disability1.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Disability1.HasValue
            ' Unchecking clears Disability1 through its setter, so the model, item and parent are
            ' flagged and PropertyModified is also reported for Disability1 itself. Checking
            ' changes nothing: Disability1 stays empty and the switch keeps reading False until a
            ' Guid is assigned to Disability1.
            If Not value Then
                Disability1 = Nothing
            Else
            End If
            ' Both notifications are raised for either value. Disability1_Visible is refreshed
            ' because in Summary mode it depends on HasValue. Example: Disability1 holds a Guid
            ' and the switch is set to False; oldValue is True, Disability1 becomes Nothing, and
            ' PropertyModified receives "Disability1_IsChecked" with True.
            RaisePropertyChanged("Disability1_IsChecked")
            RaisePropertyChanged("Disability1_Visible")
            PropertyModified("Disability1_IsChecked", oldValue, True)
        End Set
    End Property


    Public ReadOnly Property Disability1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHidden : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotNull
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' Summary mode hides an empty reference. With ShowIfNotNull and
                        ' Disability1 set to Nothing this returns False, and True once a Guid is
                        ' set. Other view modes always show it.
                        If Not Disability1.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability1_ToolTip As String
        Get
            ' The tooltip falls back to "Enter Disability1", built from the property name.
            Dim result = UserDefinedToolTip("Disability1")
            If (result = "") Then
                result = "Enter Disability1"
            End If
            Return result
        End Get
    End Property


    ''' gets / sets Disability 2 - Property Linked to Model 
    <Tortenix.Core.VSEditor("tblApplicationLine", "Disability2")>
    Public Property Disability2() As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' As for Disability1, the result always equals ItemModel.Disability2, including
            ' Nothing when the field is unset.
            If ItemModel.Disability2.HasValue Then Return ItemModel.Disability2
            Return Nothing
        End Get
        Set(value As Guid?)
            ' ItemModel must be set before assigning. Assigning Nothing clears the reference
            ' through the full modification path.
            Dim oldValue = ItemModel.Disability2
            If ChangePropertyValue(ItemModel.Disability2, value, "Disability2") Then RaisePropertyChanged("Disability2")
            ItemModel.MarkAsModified()
            If (Me.Attached) Then
                Parentcollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Disability2", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property Disability2_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Disability2", result) Then
                result = EnsembleViewModel.GetTextString("Disability2", "Disability 2")
            End If
            Return result
        End Get
    End Property

    Public Property Disability2_IsChecked As Boolean
        Get
            ' Reads False whenever Disability2 is Nothing, which includes the case with no
            ' ItemModel.
            Return Disability2.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Disability2.HasValue
            ' Unchecking clears Disability2 through its setter. Setting True leaves the value
            ' empty, so the switch reads back False until a Guid is assigned.
            If Not value Then
                Disability2 = Nothing
            Else
            End If
            ' Disability2_Visible is re-raised because its Summary-mode result follows HasValue.
            RaisePropertyChanged("Disability2_IsChecked")
            RaisePropertyChanged("Disability2_Visible")
            PropertyModified("Disability2_IsChecked", oldValue, True)
        End Set
    End Property


    Public ReadOnly Property Disability2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability2")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHidden : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotNull
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' In Summary mode, ShowIfNotNull hides the field while Disability2 is
                        ' empty.
                        If Not Disability2.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability2_ToolTip As String
        Get
            ' The tooltip falls back to "Enter Disability2" when the hook gives Nothing or an
            ' empty string.
            Dim result = UserDefinedToolTip("Disability2")
            If (result = "") Then
                result = "Enter Disability2"
            End If
            Return result
        End Get
    End Property


    ''' gets / sets Disability 3 - Property Linked to Model 
    <Tortenix.Core.VSEditor("tblApplicationLine", "Disability3")>
    Public Property Disability3() As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.Disability3.HasValue Then Return ItemModel.Disability3
            Return Nothing
        End Get
        Set(value As Guid?)
            ' The same write path as the other Disability fields: the old value is captured first,
            ' then the model, item and attached parent are flagged, then PropertyModified is
            ' called.
            Dim oldValue = ItemModel.Disability3
            If ChangePropertyValue(ItemModel.Disability3, value, "Disability3") Then RaisePropertyChanged("Disability3")
            ItemModel.MarkAsModified()
            If (Me.Attached) Then
                Parentcollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Disability3", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property Disability3_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Disability3", result) Then
                result = EnsembleViewModel.GetTextString("Disability3", "Disability 3")
            End If
            Return result
        End Get
    End Property

    Public Property Disability3_IsChecked As Boolean
        Get
            ' Checked exactly when Disability3 holds a Guid.
            Return Disability3.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Disability3.HasValue
            ' Only unchecking has an effect: it clears Disability3 through its setter. Checking
            ' merely re-raises the notifications.
            If Not value Then
                Disability3 = Nothing
            Else
            End If
            RaisePropertyChanged("Disability3_IsChecked")
            RaisePropertyChanged("Disability3_Visible")
            PropertyModified("Disability3_IsChecked", oldValue, True)
        End Set
    End Property


    Public ReadOnly Property Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability3")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHidden : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotNull
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' In Summary mode, an empty Disability3 is hidden under ShowIfNotNull.
                        If Not Disability3.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability3_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("Disability3")
            If (result = "") Then
                result = "Enter Disability3"
            End If
            Return result
        End Get
    End Property


    ''' gets / sets Disability 4 - Property Linked to Model 
    <Tortenix.Core.VSEditor("tblApplicationLine", "Disability4")>
    Public Property Disability4() As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.Disability4.HasValue Then Return ItemModel.Disability4
            Return Nothing
        End Get
        Set(value As Guid?)
            ' ItemModel must be set here, since the old value is read from it directly.
            Dim oldValue = ItemModel.Disability4
            If ChangePropertyValue(ItemModel.Disability4, value, "Disability4") Then RaisePropertyChanged("Disability4")
            ItemModel.MarkAsModified()
            If (Me.Attached) Then
                Parentcollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Disability4", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property Disability4_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Disability4", result) Then
                result = EnsembleViewModel.GetTextString("Disability4", "Disability 4")
            End If
            Return result
        End Get
    End Property

    Public Property Disability4_IsChecked As Boolean
        Get
            ' Checked exactly when Disability4 holds a Guid. It is False with no model.
            Return Disability4.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Disability4.HasValue
            ' Unchecking clears Disability4 through its setter and its full modification path.
            ' Checking leaves the value empty.
            If Not value Then
                Disability4 = Nothing
            Else
            End If
            RaisePropertyChanged("Disability4_IsChecked")
            RaisePropertyChanged("Disability4_Visible")
            PropertyModified("Disability4_IsChecked", oldValue, True)
        End Set
    End Property


    Public ReadOnly Property Disability4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability4")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHidden : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotNull
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' In Summary mode, ShowIfNotNull hides Disability4 until it holds a Guid.
                        If Not Disability4.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability4_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("Disability4")
            If (result = "") Then
                result = "Enter Disability4"
            End If
            Return result
        End Get
    End Property


    ''' gets / sets Disability 5 - Property Linked to Model 
    <Tortenix.Core.VSEditor("tblApplicationLine", "Disability5")>
    Public Property Disability5() As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.Disability5.HasValue Then Return ItemModel.Disability5
            Return Nothing
        End Get
        Set(value As Guid?)
            ' The old value is captured before the write so that PropertyModified reports the
            ' previous Guid.
            Dim oldValue = ItemModel.Disability5
            If ChangePropertyValue(ItemModel.Disability5, value, "Disability5") Then RaisePropertyChanged("Disability5")
            ItemModel.MarkAsModified()
            If (Me.Attached) Then
                Parentcollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Disability5", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property Disability5_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Disability5", result) Then
                result = EnsembleViewModel.GetTextString("Disability5", "Disability 5")
            End If
            Return result
        End Get
    End Property

    Public Property Disability5_IsChecked As Boolean
        Get
            ' Checked exactly when Disability5 holds a Guid.
            Return Disability5.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Disability5.HasValue
            ' Unchecking clears Disability5. Setting True changes nothing in the model.
            If Not value Then
                Disability5 = Nothing
            Else
            End If
            RaisePropertyChanged("Disability5_IsChecked")
            RaisePropertyChanged("Disability5_Visible")
            PropertyModified("Disability5_IsChecked", oldValue, True)
        End Set
    End Property


    Public ReadOnly Property Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability5")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHidden : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotNull
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' In Summary mode, an empty Disability5 is hidden under ShowIfNotNull.
                        If Not Disability5.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability5_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("Disability5")
            If (result = "") Then
                result = "Enter Disability5"
            End If
            Return result
        End Get
    End Property


    ''' gets / sets Disability 6 - Property Linked to Model 
    <Tortenix.Core.VSEditor("tblApplicationLine", "Disability6")>
    Public Property Disability6() As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.Disability6.HasValue Then Return ItemModel.Disability6
            Return Nothing
        End Get
        Set(value As Guid?)
            ' The same write path as the other Disability fields. Assigning Nothing clears the
            ' reference and still flags everything as modified.
            Dim oldValue = ItemModel.Disability6
            If ChangePropertyValue(ItemModel.Disability6, value, "Disability6") Then RaisePropertyChanged("Disability6")
            ItemModel.MarkAsModified()
            If (Me.Attached) Then
                Parentcollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Disability6", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property Disability6_Label As String
        Get
            Dim result = ""
            If Not UserGetLabelDsc("Disability6", result) Then
                result = EnsembleViewModel.GetTextString("Disability6", "Disability 6")
            End If
            Return result
        End Get
    End Property

    Public Property Disability6_IsChecked As Boolean
        Get
            ' Checked exactly when Disability6 holds a Guid.
            Return Disability6.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Disability6.HasValue
            If Not value Then
                ' Unchecking clears Disability6 through its setter. Checking leaves the value
                ' empty, so the switch reads back False.
                Disability6 = Nothing
            Else
            End If
            RaisePropertyChanged("Disability6_IsChecked")
            RaisePropertyChanged("Disability6_Visible")
            PropertyModified("Disability6_IsChecked", oldValue, True)
        End Set
    End Property


    Public ReadOnly Property Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability6")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHidden : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotNull
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' In Summary mode, ShowIfNotNull hides Disability6 while it is empty.
                        ' Other view modes always show it.
                        If Not Disability6.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability6_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("Disability6")
            ' As with every field here, a Nothing or empty user tooltip falls back to "Enter" plus
            ' the raw property name.
            If (result = "") Then
                result = "Enter Disability6"
            End If
            Return result
        End Get
    End Property

#End Region

#End Region

End Class
