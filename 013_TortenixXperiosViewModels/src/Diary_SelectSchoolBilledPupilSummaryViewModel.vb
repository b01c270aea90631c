' Presents one row of a school-billed pupil diary summary list to the UI by wrapping a
' Diary_SelectSchoolBilledPupilSummaryModel held in ItemModelBase. The constructor links the row
' to its parent collection and can add it to that collection's VmList, then sets ItemTypeDsc and
' runs initialisation and toolbar setup, in that order. Each model field has a value property that
' reads the model, or a placeholder in design mode. Its setter writes through ChangePropertyValue,
' marks the model, marks the parent collection when Attached, marks the row, and finally calls
' PropertyModified with the old value. Companion _Label, _Visible and _ToolTip properties, plus
' _IsChecked for nullable fields, consult the hooks UserGetLabelDsc, UserCodeCheckVisibility and
' UserDefinedToolTip together with ViewMode. No edit is stored until a model is assigned, and
' until then the getters return defaults.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Row view model for one school-billed pupil diary entry, kept inside a
''' Diary_SelectSchoolBilledPupilSummaryViewModelCollection. Every model field follows the same
''' pattern: a value property that passes through to ItemModel, a _Label, a _Visible and a
''' _ToolTip, and for nullable fields an _IsChecked. Each setter records the edit on the item,
''' on the model, on the parent collection when attached, and through PropertyModified.
''' </summary>
Public Class Diary_SelectSchoolBilledPupilSummaryViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of ParentListCollection. It stays Nothing for an instance built in design
    ''' mode, because the constructor skips the assignment there.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Diary_SelectSchoolBilledPupilSummaryViewModelCollection
        Get
            ' ParentListCollection is returned as this row's collection type, so it must hold a
            ' Diary_SelectSchoolBilledPupilSummaryViewModelCollection or Nothing for the
            ' conversion to succeed. The constructor only ever stores the collection it was given.
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed access to ItemModelBase. Every getter and setter below goes through this, so a
    ''' view model with no model returns defaults and ignores writes.
    ''' </summary>
    Public Property ItemModel As Diary_SelectSchoolBilledPupilSummaryModel
        Get
            ' ItemModelBase is returned as the concrete model type. The design-mode sample stores
            ' its model straight into ItemModelBase rather than through this property, which
            ' reaches the same storage.
            Return ItemModelBase
        End Get
        Set(value As Diary_SelectSchoolBilledPupilSummaryModel)
            ' Every field getter and setter reads ItemModel afresh, so swapping the model here
            ' changes what all fields return and which object later edits mark as modified.
            ItemModelBase = value
        End Set
    End Property

#Region " -=== User Code ===- "

#End Region

#Region " -=== Constructors ===- "

    ''' <summary>
    ''' Attach decides whether this row joins the parent's VmList. The same flag later decides
    ''' whether edits mark the parent collection as modified.
    ''' </summary>
    Public Sub New(ParentCollection As Diary_SelectSchoolBilledPupilSummaryViewModelCollection, Attach As Boolean)

        ' In the designer no parent is stored and nothing is added to any list, so
        ' ParentCollection and the two parent-forwarding properties return Nothing.
        If Not Bootstrapper.IsDesignMode Then
            ' The parent is stored before Attached is set and before the VmList add, so
            ' ParentCollection already resolves inside that Add. A caller passing Attach True must
            ' supply a non-Nothing collection, because the Add dereferences it.
            ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' A detached row is never added to VmList, and its edits never set
            ' ParentCollection.Modified.
            If Attach Then
                ' The row enters VmList before ItemTypeDsc, InitialiseViewModel and
                ' DefineMenuToolBar run, so anything watching VmList can see it while it is still
                ' being set up. A newly built instance is added once here.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' This is set on every path, design mode included, before initialisation and the
        ' toolbar setup run.
        Me.ItemTypeDsc = "Diary_SelectSchoolBilledPupilSummarys"
        InitialiseViewModel()
        ' DefineMenuToolBar runs after InitialiseViewModel, so the toolbar is defined on a row
        ' that has already been initialised.
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Sample instance for designers. A new instance is returned on every read, each with its
    ''' own empty collection and model.
    ''' </summary>
    Public Shared ReadOnly Property Diary_SelectSchoolBilledPupilSummaryViewModel_DesignMode As Diary_SelectSchoolBilledPupilSummaryViewModel
        Get
            ' The collection is new and empty, so adding to its VmList with Attach True
            ' touches no list that is in use.
            Dim vm As New Diary_SelectSchoolBilledPupilSummaryViewModel(New Diary_SelectSchoolBilledPupilSummaryViewModelCollection, True)
            Dim model As New Diary_SelectSchoolBilledPupilSummaryModel
            ' In design mode the value getters return placeholders without reading this model,
            ' so the model only has to be non-Nothing.
            vm.ItemModelBase = model
            ' The constructor skips the attach only when Bootstrapper.IsDesignMode is True. If
            ' this property is read outside design mode, the row is added to the new collection's
            ' VmList, and its getters return the default model's values rather than placeholders.
            Return vm
        End Get
    End Property

#End Region

#Region " -=== Properties ===- "


#End Region

#Region " -=== Model Properties ===- "

    ''' <summary>
    ''' Text field with a 100-character limit declared for the editor. The getter returns a
    ''' placeholder in design mode, the model value when a model exists, and Nothing otherwise.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc As String
        Get
            ' The design-mode test comes before the model test, so a designer sees
            ' "(ActivityPlanDsc Value)" even when a model is attached.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlanDsc
            End If
            ' This is reached only outside design mode with no model, so a row whose model has not
            ' been assigned reads Nothing rather than throwing.
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing to a string field is ignored completely. The value stays as it
            ' was, no modified flag is set and PropertyModified is not called. To blank the
            ' field, assign an empty string.
            If value IsNot Nothing Then
                ' With no model, a non-Nothing assignment is dropped as well. Nothing is kept, no
                ' flag is set and PropertyModified is not called, so edits made before a model is
                ' assigned are lost.
                If ItemModel IsNot Nothing Then
                    ' This is read before ChangePropertyValue so PropertyModified receives the
                    ' value from before the edit.
                    Dim oldvalue As String = ItemModel.ActivityPlanDsc
                    ' Only the change notification depends on ChangePropertyValue returning
                    ' True. The modified marks below run after every accepted assignment,
                    ' including one that repeats the current value.
                    If ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
                        RaisePropertyChanged("ActivityPlanDsc")
                    End If
                    ' Once a model exists, the model, the row and PropertyModified are all
                    ' marked on every non-Nothing assignment.
                    ItemModel.MarkAsModified()
                    ' Detached rows do not flag the parent collection, and ParentCollection
                    ' can be Nothing for them.
                    If Attached Then
                        ' Attached is set to True only on the constructor path that also adds the
                        ' row to ParentCollection.VmList. That is what gives this dereference a
                        ' parent to reach for rows built that way.
                        ParentCollection.Modified = True
                    End If
                    ' Example: on an attached row, replacing "Science" with "History" raises
                    ' ActivityPlanDsc if ChangePropertyValue reports the change. It then marks the
                    ' model, sets ParentCollection.Modified and Modified, and calls
                    ' PropertyModified with "Science".
                    Modified = True
                    ' PropertyModified runs last, so any handler it reaches sees the model, the
                    ' parent collection and the row already flagged as modified.
                    PropertyModified("ActivityPlanDsc", oldvalue)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, s already holds the label to show. Otherwise the
    ''' language string keyed by the property name is used, with the English text as its
    ''' default.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim s As String = ""
            ' The Boolean result, not the contents of s, picks the branch. A hook that returns
            ' True without filling s shows s as it was initialised.
            If Not UserGetLabelDsc("ActivityPlanDsc", s) Then
                Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility comes from the user rule for this field. Hidden and Visible are absolute.
    ''' AutoHideNoData hides the field only in Browse mode when it has no value. Any other
    ''' result hides it.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            ' The rule is evaluated on every read and nothing is cached. A change in the user rule
            ' or in ViewMode therefore takes effect the next time this property is read.
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    ' Example under AutoHideNoData: Browse mode with "Trip" returns True, Browse
                    ' mode with no text returns False, and any other ViewMode returns True
                    ' whatever the value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' In Visual Basic, Nothing = "" is True, so both a null value and
                            ' an empty value hide the field in Browse mode.
                            If ActivityPlanDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside Browse mode the field always shows, so a value can be
                        ' entered even when it is empty.
                        Case Else
                            Return True
                    End Select
                ' Any rule value not listed above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins. An empty result, which in this comparison includes Nothing,
    ''' falls back to the generic "Enter ..." prompt.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            ' The lookup uses the field's own name here. Several tooltip getters further down read
            ' another field's key instead.
            Dim tt As String = UserDefinedToolTip("ActivityPlanDsc")
            If tt = "" Then
                Return "Enter ActivityPlanDsc"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Single-character field, going by the editor's MaxLength. It follows the same string
    ''' rules as ActivityPlanDsc: assigning Nothing is ignored, and an empty value is hidden in
    ''' Browse mode.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
    Public Property ActivityPlanType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanType Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlanType
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' The Nothing test comes before the model test, so assigning Nothing never reaches
            ' ChangePropertyValue, whether or not a model is attached.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.ActivityPlanType
                    ' Only ActivityPlanType is raised with the value. ActivityPlanType_Visible
                    ' reads this value in Browse mode but is not raised alongside it, unlike
                    ' AssessmentCode_Visible in its own setter.
                    If ChangePropertyValue(ItemModel.ActivityPlanType, value, "ActivityPlanType") Then
                        RaisePropertyChanged("ActivityPlanType")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("ActivityPlanType", oldvalue)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label key and the default caption "Activity Plan Type" are separate from
    ''' ActivityPlanDsc_Label's, so the two fields can be relabelled independently.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ActivityPlanType", s) Then
                Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' In Browse mode under AutoHideNoData, any single character such as "A" shows the field.
    ''' Nothing or a blank value hides it.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If ActivityPlanType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("ActivityPlanType")
            If tt = "" Then
                Return "Enter ActivityPlanType"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Nullable field. Unlike the string fields, the setter accepts Nothing, which is how
    ''' ActivityRateDuration_IsChecked clears it.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDuration")>
    Public Property ActivityRateDuration As Integer?
        Get
            ' Design mode returns 1, so the sample row reads as checked. Under AutoHideNoData in
            ' Browse mode it also reads as visible, since 1 is not 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityRateDuration
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            ' This setter has no Nothing guard. With a model present, assigning Nothing goes to
            ' ChangePropertyValue and runs the full marking sequence, just as a number would.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Integer? = ItemModel.ActivityRateDuration
                If ChangePropertyValue(ItemModel.ActivityRateDuration, value, "ActivityRateDuration") Then
                    RaisePropertyChanged("ActivityRateDuration")
                    ' The visibility is re-raised with the value because in Browse mode
                    ' ActivityRateDuration_Visible depends on it.
                    RaisePropertyChanged("ActivityRateDuration_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ActivityRateDuration", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRateDuration_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ActivityRateDuration", s) Then
                Return XperiosLanguage.GetLanguageString("ActivityRateDuration", "Activity Rate Duration")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checked means a value is present. Unchecking clears the value through the property
    ''' setter, so all modified marks run. Checking leaves the value untouched, so ticking the
    ''' box alone creates no value.
    ''' </summary>
    Public Property ActivityRateDuration_IsChecked As Boolean
        Get
            ' This reads through the property, so it is True in design mode, where the getter
            ' returns 1, and False on a row with no model.
            Return ActivityRateDuration IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The prior checked state is captured before any clearing, so PropertyModified
            ' reports what the box showed before.
            Dim oldvalue As Boolean
            oldvalue = ActivityRateDuration IsNot Nothing
            ' Example: with 45 stored, unticking records oldvalue True and writes Nothing through
            ' the setter, which marks the model, parent and row. PropertyModified then receives
            ' True. Ticking while the value is Nothing records False and writes nothing, so the
            ' getter still returns False.
            If value = False Then
                ActivityRateDuration = Nothing
            End If
            ' Both notifications are raised on every assignment, ticked or unticked, whether or
            ' not anything changed.
            RaisePropertyChanged("ActivityRateDuration_IsChecked")
            RaisePropertyChanged("ActivityRateDuration_Visible")
            ' This path sets no Modified flag itself. The model, parent and row are marked only
            ' when unticking goes through the ActivityRateDuration setter.
            PropertyModified("ActivityRateDuration_IsChecked", oldvalue)
        End Set
    End Property

    Public ReadOnly Property ActivityRateDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' A null value compared with 0 yields Nothing, and If treats that
                            ' as false, so a null value stays visible. Only an explicit 0
                            ' hides it. For example, Nothing shows, 0 hides and 45 shows.
                            If ActivityRateDuration = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRateDuration_ToolTip As String
        Get
            ' The tooltip is looked up under the key "Duration", the same key Duration_ToolTip
            ' uses, so one user-defined tooltip appears on both fields.
            Dim tt As String = UserDefinedToolTip("Duration")
            If tt = "" Then
                Return "Enter Duration"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable integer. No null state exists, so 0 serves as "no data" for visibility.
    ''' </summary>
    <VSEditor("", "Age")>
    Public Property Age As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Age
            End If
            ' Nothing converts to 0 for an Integer, so a row without a model reads Age = 0,
            ' and in Browse mode under AutoHideNoData that hides the field.
            Return Nothing
        End Get
        Set(value As Integer)
            ' Integer has no null state, so there is no value guard. With a model present, every
            ' assignment is written and marked, 0 included.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Integer = ItemModel.Age
                ' Only Age itself is re-raised here. Age_Visible depends on Age in Browse mode
                ' but is not raised alongside it.
                If ChangePropertyValue(ItemModel.Age, value, "Age") Then
                    RaisePropertyChanged("Age")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' oldvalue is the age from before the edit, so replacing 11 with 12 reports 11.
                PropertyModified("Age", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property Age_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Age", s) Then
                Return XperiosLanguage.GetLanguageString("Age", "Age")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Age_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Age")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Any stored 0 hides the field in Browse mode, whether it came
                            ' from the model or from the no-model default.
                            If Age = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Age_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("Age")
            If tt = "" Then
                Return "Enter Age"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid. Visibility and IsChecked test only for Nothing, not for any particular
    ''' Guid value.
    ''' </summary>
    <VSEditor("tblDiary", "Assessment")>
    Public Property Assessment As Guid?
        Get
            ' Design mode returns a fixed placeholder Guid rather than Nothing, so
            ' Assessment_IsChecked reads True and the field counts as having data in a designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Assessment
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Nothing is accepted and clears the reference, which is what unticking
            ' Assessment_IsChecked relies on.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Guid? = ItemModel.Assessment
                If ChangePropertyValue(ItemModel.Assessment, value, "Assessment") Then
                    RaisePropertyChanged("Assessment")
                    ' Assessment_Visible is raised with the value because in Browse mode it
                    ' depends on whether Assessment is Nothing.
                    RaisePropertyChanged("Assessment_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Assessment", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property Assessment_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Assessment", s) Then
                Return XperiosLanguage.GetLanguageString("Assessment", "Assessment")
            Else
                Return s
            End If
        End Get
    End Property

    Public Property Assessment_IsChecked As Boolean
        Get
            ' Checked reflects only whether a value is present.
            Return Assessment IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean
            oldvalue = Assessment IsNot Nothing
            ' Ticking never creates a Guid. Only unticking writes, and it writes Nothing through
            ' the Assessment setter with all of its marking.
            If value = False Then
                Assessment = Nothing
            End If
            RaisePropertyChanged("Assessment_IsChecked")
            RaisePropertyChanged("Assessment_Visible")
            ' oldvalue tells PropertyModified whether the box was ticked before. It is True, for
            ' example, when a Guid was present and has just been cleared.
            PropertyModified("Assessment_IsChecked", oldvalue)
        End Set
    End Property

    Public ReadOnly Property Assessment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Assessment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Any non-Nothing value counts as data here.
                            If Assessment Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Assessment_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("Assessment")
            If tt = "" Then
                Return "Enter Assessment"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Ten-character code. Assigning Nothing is ignored, and both Nothing and "" hide it in
    ''' Browse mode.
    ''' </summary>
    <VSEditor("tblAssessment", "AssessmentCode", MaxLength:=10)>
    Public Property AssessmentCode As String
        Get
            ' The placeholder text is not blank, so under AutoHideNoData in Browse mode a designer
            ' treats the code as having data.
            If Bootstrapper.IsDesignMode Then
                Return "(AssessmentCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AssessmentCode
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.AssessmentCode
                    If ChangePropertyValue(ItemModel.AssessmentCode, value, "AssessmentCode") Then
                        ' AssessmentCode_Visible depends on this value in Browse mode, so it
                        ' is raised together with it.
                        RaisePropertyChanged("AssessmentCode")
                        RaisePropertyChanged("AssessmentCode_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("AssessmentCode", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AssessmentCode_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssessmentCode", s) Then
                Return XperiosLanguage.GetLanguageString("AssessmentCode", "Assessment Code")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property AssessmentCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssessmentCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Example: "MATH1" shows the field in Browse mode. A code that is
                            ' Nothing or blank hides it.
                            If AssessmentCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AssessmentCode_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("AssessmentCode")
            If tt = "" Then
                Return "Enter AssessmentCode"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Text limited to 9 characters by the editor attribute. Setter and visibility follow the
    ''' string pattern.
    ''' </summary>
    <VSEditor("tblRegisterKey", "ColourHex", MaxLength:=9)>
    Public Property ColourHex As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ColourHex Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ColourHex
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' The setter checks neither length nor format. The 9-character limit is declared only
            ' on the VSEditor attribute.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.ColourHex
                    If ChangePropertyValue(ItemModel.ColourHex, value, "ColourHex") Then
                        RaisePropertyChanged("ColourHex")
                        ' ColourHex_Visible is raised with the value because in Browse mode a
                        ' blank colour hides the field.
                        RaisePropertyChanged("ColourHex_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("ColourHex", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ColourHex_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ColourHex", s) Then
                Return XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property ColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Any non-blank text counts as data here, whatever it contains.
                            If ColourHex = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ColourHex_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("ColourHex")
            If tt = "" Then
                Return "Enter ColourHex"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Longest text field here, with a 1000-character limit. Assigning Nothing is ignored.
    ''' </summary>
    <VSEditor("tblDiary", "Description", MaxLength:=1000)>
    Public Property Description As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Description Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Description
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.Description
                    ' Only Description is raised. Description_Visible reads this value in Browse
                    ' mode but is not raised alongside it.
                    If ChangePropertyValue(ItemModel.Description, value, "Description") Then
                        RaisePropertyChanged("Description")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("Description", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Description_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Description", s) Then
                Return XperiosLanguage.GetLanguageString("Description", "Description")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Description_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Example: a long paragraph and a single space both show the field,
                            ' because " " = "" is False. Only Nothing or a zero-length value hides
                            ' it.
                            If Description = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Description_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("Description")
            If tt = "" Then
                Return "Enter Description"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid. With no model the getter returns the Guid default. Unlike the other
    ''' fields, visibility does not depend on the value.
    ''' </summary>
    <VSEditor("tblDiary", "DiaryID")>
    Public Property DiaryID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DiaryID
            End If
            ' For a non-nullable Guid, Nothing converts to the default Guid, the same value as New
            ' Guid().
            Return Nothing
        End Get
        Set(value As Guid)
            ' There is no value guard, so once a model exists any Guid is written and marked, the
            ' default Guid included.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Guid = ItemModel.DiaryID
                If ChangePropertyValue(ItemModel.DiaryID, value, "DiaryID") Then
                    ' Only DiaryID is raised. DiaryID_Visible does not read the value, so nothing
                    ' else depends on it.
                    RaisePropertyChanged("DiaryID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DiaryID", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property DiaryID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("DiaryID", s) Then
                Return XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property DiaryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    ' Under AutoHideNoData this field shows in every view mode. Only the
                    ' Hidden rule or an unlisted rule value removes it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiaryID_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("DiaryID")
            If tt = "" Then
                Return "Enter DiaryID"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable integer. With no model it reads 0, and 0 hides it in Browse mode.
    ''' </summary>
    <VSEditor("tblDiary", "Duration")>
    Public Property Duration As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Duration
            End If
            Return Nothing
        End Get
        Set(value As Integer)
            ' Zero and negative values pass unchecked. With a model present, every Integer is
            ' written and marked.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Integer = ItemModel.Duration
                ' Duration_Visible is not raised together with the value.
                If ChangePropertyValue(ItemModel.Duration, value, "Duration") Then
                    RaisePropertyChanged("Duration")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Duration", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim s As String = ""
            ' The label uses its own "Duration" key and caption, separate from
            ' ActivityRateDuration_Label.
            If Not UserGetLabelDsc("Duration", s) Then
                Return XperiosLanguage.GetLanguageString("Duration", "Duration")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Example: 30 shows, 0 hides and -5 shows, because only exactly 0
                            ' counts as no data.
                            If Duration = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("Duration")
            If tt = "" Then
                Return "Enter Duration"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Contact text with a 100-character limit. Assigning Nothing is ignored.
    ''' </summary>
    <VSEditor("", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Email
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.Email
                    ' Only Email is raised with the value. Email_Visible is not raised here,
                    ' although it reads Email in Browse mode.
                    If ChangePropertyValue(ItemModel.Email, value, "Email") Then
                        RaisePropertyChanged("Email")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("Email", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Email", s) Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Nothing checks the text's form. Any non-blank value, even "x", shows
                            ' the field in Browse mode.
                            If Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Email_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("Email")
            If tt = "" Then
                Return "Enter Email"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Up to 30 characters. This is a separate field from PupilFirstName, with its own label
    ''' key but the same tooltip key.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FirstName
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.FirstName
                    ' This writes only the model's FirstName. PupilFirstName is a separate model
                    ' field and is not touched.
                    If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                        RaisePropertyChanged("FirstName")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("FirstName", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("FirstName", s) Then
                ' The default caption is "First Name", distinct from PupilFirstName_Label's "Pupil
                ' First Name".
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Example: "Sam" shows the field in Browse mode. Nothing or a blank
                            ' name hides it.
                            If FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("FirstName")
            If tt = "" Then
                Return "Enter FirstName"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Integer-valued field. For visibility, any nonzero value counts as data and 0 hides it in
    ''' Browse mode.
    ''' </summary>
    <VSEditor("", "HasHire")>
    Public Property HasHire As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.HasHire
            End If
            Return Nothing
        End Get
        Set(value As Integer)
            ' Any Integer is written. The setter places no range on the value.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Integer = ItemModel.HasHire
                ' HasHire_Visible is not raised with the value, even though in Browse mode it
                ' depends on whether HasHire is 0.
                If ChangePropertyValue(ItemModel.HasHire, value, "HasHire") Then
                    RaisePropertyChanged("HasHire")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("HasHire", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property HasHire_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("HasHire", s) Then
                ' When no user label is supplied, the caption is looked up under "HasHire" with
                ' "Has Hire" as its English default.
                Return XperiosLanguage.GetLanguageString("HasHire", "Has Hire")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property HasHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HasHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Negative values also count as data, because only 0 hides the
                            ' field.
                            If HasHire = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HasHire_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("HasHire")
            If tt = "" Then
                Return "Enter HasHire"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid, tested for Nothing in the same way as Assessment.
    ''' </summary>
    <VSEditor("tblHire", "HireID")>
    Public Property HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.HireID
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Nothing is accepted here, and HireID_IsChecked clears the field that way.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Guid? = ItemModel.HireID
                If ChangePropertyValue(ItemModel.HireID, value, "HireID") Then
                    RaisePropertyChanged("HireID")
                    ' HireID_Visible is raised with the value so that a Browse-mode view re-checks
                    ' whether HireID is Nothing.
                    RaisePropertyChanged("HireID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("HireID", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property HireID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("HireID", s) Then
                Return XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            Else
                Return s
            End If
        End Get
    End Property

    Public Property HireID_IsChecked As Boolean
        Get
            ' Checked mirrors whether HireID has a value.
            Return HireID IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean
            oldvalue = HireID IsNot Nothing
            ' Example: with a Guid stored, unticking sets HireID to Nothing through the setter.
            ' HireID_IsChecked then reads False, and PropertyModified receives True as the old
            ' state.
            If value = False Then
                HireID = Nothing
            End If
            RaisePropertyChanged("HireID_IsChecked")
            RaisePropertyChanged("HireID_Visible")
            PropertyModified("HireID_IsChecked", oldvalue)
        End Set
    End Property

    Public ReadOnly Property HireID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Any non-Nothing HireID shows in Browse mode.
                            If HireID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireID_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("HireID")
            If tt = "" Then
                Return "Enter HireID"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' One-character value. Assigning Nothing is ignored, and Nothing or "" hides it in Browse
    ''' mode.
    ''' </summary>
    <VSEditor("", "HireStatus", MaxLength:=1)>
    Public Property HireStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(HireStatus Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.HireStatus
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.HireStatus
                    ' Only HireStatus is raised. HireStatus_Visible, which reads this value in
                    ' Browse mode, is not raised with it.
                    If ChangePropertyValue(ItemModel.HireStatus, value, "HireStatus") Then
                        RaisePropertyChanged("HireStatus")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("HireStatus", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property HireStatus_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("HireStatus", s) Then
                Return XperiosLanguage.GetLanguageString("HireStatus", "Hire Status")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property HireStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' A one-character status shows the field in Browse mode. Nothing or
                            ' blank hides it.
                            If HireStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireStatus_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("HireStatus")
            If tt = "" Then
                Return "Enter HireStatus"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Up to 30 characters. Its tooltip key "LastName" is shared with PupilLastName.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LastName
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.LastName
                    ' This writes only the model's LastName. PupilLastName is held in a separate
                    ' model field.
                    If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                        RaisePropertyChanged("LastName")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("LastName", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("LastName", s) Then
                ' The default caption is "Last Name", distinct from PupilLastName_Label's "Pupil
                ' Last Name".
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Example: "Smith" shows the field in Browse mode. Nothing or a blank
                            ' surname hides it.
                            If LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("LastName")
            If tt = "" Then
                Return "Enter LastName"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Nullable count. It follows the same IsChecked and null-comparison rules as
    ''' ActivityRateDuration.
    ''' </summary>
    <VSEditor("", "LessonAttendedCount")>
    Public Property LessonAttendedCount As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LessonAttendedCount
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            ' There is no guard. Nothing and every Integer, 0 and negatives included, are stored
            ' and marked once a model exists.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Integer? = ItemModel.LessonAttendedCount
                If ChangePropertyValue(ItemModel.LessonAttendedCount, value, "LessonAttendedCount") Then
                    RaisePropertyChanged("LessonAttendedCount")
                    ' Visibility is re-raised because in Browse mode it turns on whether the
                    ' count is 0.
                    RaisePropertyChanged("LessonAttendedCount_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LessonAttendedCount", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property LessonAttendedCount_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("LessonAttendedCount", s) Then
                Return XperiosLanguage.GetLanguageString("LessonAttendedCount", "Lesson Attended Count")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unchecking clears the count through the setter. Checking leaves it as it is, so an
    ''' unchecked, null count stays null.
    ''' </summary>
    Public Property LessonAttendedCount_IsChecked As Boolean
        Get
            ' This reads through the property, so it is True in design mode, where the getter
            ' returns 1, and False when no model is attached.
            Return LessonAttendedCount IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean
            oldvalue = LessonAttendedCount IsNot Nothing
            ' Example: with 3 stored, unticking sets the count to Nothing through the setter,
            ' which marks the model, parent and row, and PropertyModified receives True.
            If value = False Then
                LessonAttendedCount = Nothing
            End If
            RaisePropertyChanged("LessonAttendedCount_IsChecked")
            RaisePropertyChanged("LessonAttendedCount_Visible")
            PropertyModified("LessonAttendedCount_IsChecked", oldvalue)
        End Set
    End Property

    Public ReadOnly Property LessonAttendedCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LessonAttendedCount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' A null count does not equal 0 here, so it stays visible. Only a
                            ' count of exactly 0 hides it.
                            If LessonAttendedCount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LessonAttendedCount_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("LessonAttendedCount")
            If tt = "" Then
                Return "Enter LessonAttendedCount"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Nullable count with the same rules as LessonAttendedCount.
    ''' </summary>
    <VSEditor("", "LessonMissedCount")>
    Public Property LessonMissedCount As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LessonMissedCount
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            ' Nothing is accepted. With a model present, clearing the count still marks the model,
            ' the parent when attached, and the row.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Integer? = ItemModel.LessonMissedCount
                If ChangePropertyValue(ItemModel.LessonMissedCount, value, "LessonMissedCount") Then
                    RaisePropertyChanged("LessonMissedCount")
                    ' The visibility is re-raised because a count changing to or from 0 changes
                    ' whether the field shows in Browse mode.
                    RaisePropertyChanged("LessonMissedCount_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LessonMissedCount", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property LessonMissedCount_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("LessonMissedCount", s) Then
                Return XperiosLanguage.GetLanguageString("LessonMissedCount", "Lesson Missed Count")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checking does not create a value. Only unchecking changes the count, and it sets it to
    ''' Nothing.
    ''' </summary>
    Public Property LessonMissedCount_IsChecked As Boolean
        Get
            Return LessonMissedCount IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean
            ' oldvalue records only whether a count was present. Unticking a stored 0 therefore
            ' reports True, even though that 0 hides the field in Browse mode.
            oldvalue = LessonMissedCount IsNot Nothing
            If value = False Then
                LessonMissedCount = Nothing
            End If
            RaisePropertyChanged("LessonMissedCount_IsChecked")
            RaisePropertyChanged("LessonMissedCount_Visible")
            PropertyModified("LessonMissedCount_IsChecked", oldvalue)
        End Set
    End Property

    Public ReadOnly Property LessonMissedCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LessonMissedCount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' A count of 0 hides the field in Browse mode. A null count stays
                            ' visible.
                            If LessonMissedCount = 0 Then
                                Return False
                            Else
                                ' Example: 2 missed lessons shows the field, and so does a null
                                ' count. Only 0 hides it.
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LessonMissedCount_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("LessonMissedCount")
            If tt = "" Then
                Return "Enter LessonMissedCount"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' The design placeholder uses the RefID wording, and the tooltip uses the "RefID" key, so
    ''' it shares its user-defined tooltip with RefID.
    ''' </summary>
    <VSEditor("tblResource", "LoanRefID", MaxLength:=20)>
    Public Property LoanRefID As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RefID Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LoanRefID
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' As with the other string fields, Nothing is dropped before the model is checked.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.LoanRefID
                    If ChangePropertyValue(ItemModel.LoanRefID, value, "LoanRefID") Then
                        RaisePropertyChanged("LoanRefID")
                        ' LoanRefID_Visible depends on this value in Browse mode.
                        RaisePropertyChanged("LoanRefID_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("LoanRefID", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LoanRefID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("LoanRefID", s) Then
                ' The label has its own key, "LoanRefID", and its own caption, "Loan Ref ID".
                Return XperiosLanguage.GetLanguageString("LoanRefID", "Loan Ref ID")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property LoanRefID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LoanRefID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Example: a reference such as "L-20" shows the field in Browse mode.
                            ' Nothing or blank hides it.
                            If LoanRefID = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LoanRefID_ToolTip As String
        Get
            ' The key is "RefID", the same one RefID_ToolTip reads.
            Dim tt As String = UserDefinedToolTip("RefID")
            If tt = "" Then
                Return "Enter RefID"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Up to 20 characters. Assigning Nothing is ignored.
    ''' </summary>
    <VSEditor("", "Mobile1", MaxLength:=20)>
    Public Property Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Mobile1
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.Mobile1
                    If ChangePropertyValue(ItemModel.Mobile1, value, "Mobile1") Then
                        ' Only Mobile1 is raised. Mobile1_Visible, which reads this value in
                        ' Browse mode, is not raised with it.
                        RaisePropertyChanged("Mobile1")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("Mobile1", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Mobile1", s) Then
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Any non-blank text shows the field, whether or not it is made of
                            ' digits.
                            If Mobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Mobile1_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("Mobile1")
            If tt = "" Then
                Return "Enter Mobile1"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Up to 100 characters, separate from Email, with its own label and tooltip keys.
    ''' </summary>
    <VSEditor("", "PupilEmail", MaxLength:=100)>
    Public Property PupilEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilEmail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilEmail
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.PupilEmail
                    ' This writes only the model's PupilEmail. Email on the same model is a
                    ' separate field and stays as it is.
                    If ChangePropertyValue(ItemModel.PupilEmail, value, "PupilEmail") Then
                        RaisePropertyChanged("PupilEmail")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("PupilEmail", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilEmail_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilEmail", s) Then
                Return XperiosLanguage.GetLanguageString("PupilEmail", "Pupil Email")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property PupilEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Nothing checks the text's form. Any non-blank value shows the field
                            ' in Browse mode.
                            If PupilEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilEmail_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("PupilEmail")
            If tt = "" Then
                Return "Enter PupilEmail"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' The design placeholder and the tooltip both use the FirstName wording. The label uses
    ''' its own "PupilFirstName" key.
    ''' </summary>
    <VSEditor("tblContact", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilFirstName
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.PupilFirstName
                    If ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName") Then
                        RaisePropertyChanged("PupilFirstName")
                        ' PupilFirstName_Visible is raised with the value, whereas FirstName's
                        ' setter raises only FirstName.
                        RaisePropertyChanged("PupilFirstName_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("PupilFirstName", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilFirstName", s) Then
                ' The default caption is "Pupil First Name", which tells this field apart from
                ' FirstName even though their tooltips share a key.
                Return XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Example: "Sam" shows the field in Browse mode. Nothing or a blank
                            ' name hides it.
                            If PupilFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            ' The key "FirstName" is shared with FirstName_ToolTip, so one user-defined
            ' tooltip covers both fields.
            Dim tt As String = UserDefinedToolTip("FirstName")
            If tt = "" Then
                Return "Enter FirstName"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid. Under AutoHideNoData it is visible in every view mode.
    ''' </summary>
    <VSEditor("tblDiary", "PupilID")>
    Public Property PupilID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilID
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' There is no value guard. Once a model exists, any Guid is written and marked.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Guid = ItemModel.PupilID
                If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                    ' Only PupilID is raised, since PupilID_Visible does not read the value.
                    RaisePropertyChanged("PupilID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PupilID", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID", s) Then
                ' The label is looked up under "PupilID", unlike the tooltip, which reads a
                ' different key.
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' The value is not consulted. Browse mode shows the field in the
                            ' same way as any other mode.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip As String
        Get
            ' This tooltip is stored under the key "Owner", not "PupilID", so a tooltip
            ' defined for "PupilID" is never used here.
            Dim tt As String = UserDefinedToolTip("Owner")
            If tt = "" Then
                Return "Enter Owner"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' The design placeholder and tooltip use the LastName wording. The label has its own key.
    ''' </summary>
    <VSEditor("tblContact", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilLastName
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.PupilLastName
                    If ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName") Then
                        RaisePropertyChanged("PupilLastName")
                        ' The visibility is raised with the value, whereas LastName's setter
                        ' raises only LastName.
                        RaisePropertyChanged("PupilLastName_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("PupilLastName", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilLastName", s) Then
                ' The default caption is "Pupil Last Name", separate from LastName_Label's "Last
                ' Name".
                Return XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Example: "Smith" shows the field in Browse mode. Nothing or a blank
                            ' surname hides it.
                            If PupilLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            ' The key "LastName" is shared with LastName_ToolTip.
            Dim tt As String = UserDefinedToolTip("LastName")
            If tt = "" Then
                Return "Enter LastName"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Up to 20 characters, like Mobile1, but held in the model's own PupilMobile field with its
    ''' own label and tooltip keys. Assigning Nothing is ignored, and Nothing or blank hides the
    ''' field in Browse mode.
    ''' </summary>
    <VSEditor("", "PupilMobile", MaxLength:=20)>
    Public Property PupilMobile As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilMobile Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilMobile
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.PupilMobile
                    ' Only PupilMobile is raised. PupilMobile_Visible is not raised with it.
                    If ChangePropertyValue(ItemModel.PupilMobile, value, "PupilMobile") Then
                        RaisePropertyChanged("PupilMobile")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("PupilMobile", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilMobile_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilMobile", s) Then
                Return XperiosLanguage.GetLanguageString("PupilMobile", "Pupil Mobile")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property PupilMobile_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilMobile")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If PupilMobile = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilMobile_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("PupilMobile")
            If tt = "" Then
                Return "Enter PupilMobile"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable integer. 0, including the no-model default, hides it in Browse mode.
    ''' </summary>
    <VSEditor("", "PupilSchoolYear")>
    Public Property PupilSchoolYear As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilSchoolYear
            End If
            Return Nothing
        End Get
        Set(value As Integer)
            ' Any Integer is stored, 0 included. Under AutoHideNoData, 0 then hides the field in
            ' Browse mode.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Integer = ItemModel.PupilSchoolYear
                If ChangePropertyValue(ItemModel.PupilSchoolYear, value, "PupilSchoolYear") Then
                    ' Only PupilSchoolYear is raised. PupilSchoolYearDsc is stored separately in
                    ' the model and is not changed by this setter.
                    RaisePropertyChanged("PupilSchoolYear")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PupilSchoolYear", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilSchoolYear_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilSchoolYear", s) Then
                Return XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Example: 7 shows the field in Browse mode and 0 hides it.
                            If PupilSchoolYear = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYear_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("PupilSchoolYear")
            If tt = "" Then
                Return "Enter PupilSchoolYear"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Text form of the school year, up to 10 characters. Its default label text and its
    ''' tooltip key match PupilSchoolYear, so both fields can appear with the same caption.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolYearDsc", MaxLength:=10)>
    Public Property PupilSchoolYearDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder uses the numeric field's wording, "(PupilSchoolYear Value)",
                ' rather than this property's name.
                Return "(PupilSchoolYear Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilSchoolYearDsc
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.PupilSchoolYearDsc
                    If ChangePropertyValue(ItemModel.PupilSchoolYearDsc, value, "PupilSchoolYearDsc") Then
                        ' Only this text field is raised. The numeric PupilSchoolYear is not
                        ' updated from it.
                        RaisePropertyChanged("PupilSchoolYearDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("PupilSchoolYearDsc", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilSchoolYearDsc_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilSchoolYearDsc", s) Then
                ' The default text is the same as PupilSchoolYear_Label's. Only the lookup key
                ' differs.
                Return XperiosLanguage.GetLanguageString("PupilSchoolYearDsc", "Pupil School Year")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilSchoolYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' A text year shows the field in Browse mode, and blank hides it,
                            ' independently of the numeric PupilSchoolYear.
                            If PupilSchoolYearDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYearDsc_ToolTip As String
        Get
            ' The key "PupilSchoolYear" is shared with PupilSchoolYear_ToolTip.
            Dim tt As String = UserDefinedToolTip("PupilSchoolYear")
            If tt = "" Then
                Return "Enter PupilSchoolYear"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Up to 20 characters. Its tooltip key is also read by LoanRefID_ToolTip.
    ''' </summary>
    <VSEditor("tblResource", "RefID", MaxLength:=20)>
    Public Property RefID As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RefID Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RefID
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.RefID
                    If ChangePropertyValue(ItemModel.RefID, value, "RefID") Then
                        RaisePropertyChanged("RefID")
                        ' RefID_Visible is raised with the value because in Browse mode a blank
                        ' reference hides the field.
                        RaisePropertyChanged("RefID_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("RefID", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RefID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("RefID", s) Then
                ' The default caption is "Ref ID", separate from LoanRefID_Label's "Loan Ref ID".
                Return XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property RefID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Example: "R-100" shows the field in Browse mode. Nothing or blank
                            ' hides it.
                            If RefID = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RefID_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("RefID")
            If tt = "" Then
                Return "Enter RefID"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid. Visibility and IsChecked test only for Nothing.
    ''' </summary>
    <VSEditor("tblDiary", "RegisterKey")>
    Public Property RegisterKey As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed placeholder Guid rather than Nothing, so
                ' RegisterKey_IsChecked reads True in a designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RegisterKey
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Nothing is accepted here, which is how RegisterKey_IsChecked clears the key.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Guid? = ItemModel.RegisterKey
                If ChangePropertyValue(ItemModel.RegisterKey, value, "RegisterKey") Then
                    RaisePropertyChanged("RegisterKey")
                    ' RegisterKey_Visible is raised with the value because in Browse mode it
                    ' depends on whether the key is Nothing.
                    RaisePropertyChanged("RegisterKey_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("RegisterKey", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property RegisterKey_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("RegisterKey", s) Then
                Return XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            Else
                Return s
            End If
        End Get
    End Property

    Public Property RegisterKey_IsChecked As Boolean
        Get
            ' Checked reflects only whether a key is present.
            Return RegisterKey IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean
            oldvalue = RegisterKey IsNot Nothing
            ' Only unticking writes. It sets the key to Nothing through the setter, so the model,
            ' parent and row are all marked. Ticking an empty box leaves the key Nothing.
            If value = False Then
                RegisterKey = Nothing
            End If
            RaisePropertyChanged("RegisterKey_IsChecked")
            RaisePropertyChanged("RegisterKey_Visible")
            PropertyModified("RegisterKey_IsChecked", oldvalue)
        End Set
    End Property

    Public ReadOnly Property RegisterKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Any non-Nothing key counts as data.
                            If RegisterKey Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RegisterKey_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("RegisterKey")
            If tt = "" Then
                Return "Enter RegisterKey"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Up to 50 characters. The default label "Register Key" is the same as RegisterKey_Label's
    ''' default.
    ''' </summary>
    <VSEditor("tblRegisterKey", "RegisterKeyDsc", MaxLength:=50)>
    Public Property RegisterKeyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RegisterKeyDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RegisterKeyDsc
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.RegisterKeyDsc
                    If ChangePropertyValue(ItemModel.RegisterKeyDsc, value, "RegisterKeyDsc") Then
                        RaisePropertyChanged("RegisterKeyDsc")
                        ' RegisterKeyDsc_Visible is raised with the value because in Browse mode a
                        ' blank description hides the field.
                        RaisePropertyChanged("RegisterKeyDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("RegisterKeyDsc", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RegisterKeyDsc_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("RegisterKeyDsc", s) Then
                Return XperiosLanguage.GetLanguageString("RegisterKeyDsc", "Register Key")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property RegisterKeyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKeyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' The description text is tested on its own. RegisterKey having a
                            ' value does not make this field show.
                            If RegisterKeyDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RegisterKeyDsc_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("RegisterKeyDsc")
            If tt = "" Then
                Return "Enter RegisterKeyDsc"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Up to 100 characters. ResourceDsc_Visible is raised with the value because it depends on
    ''' it in Browse mode.
    ''' </summary>
    <VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
    Public Property ResourceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceDsc
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.ResourceDsc
                    If ChangePropertyValue(ItemModel.ResourceDsc, value, "ResourceDsc") Then
                        RaisePropertyChanged("ResourceDsc")
                        RaisePropertyChanged("ResourceDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("ResourceDsc", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceDsc_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ResourceDsc", s) Then
                ' The default caption is "Resource", not the property name.
                Return XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Example: any non-blank resource description shows the field in
                            ' Browse mode. Nothing or blank hides it.
                            If ResourceDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceDsc_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("ResourceDsc")
            If tt = "" Then
                Return "Enter ResourceDsc"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Same string pattern as ResourceDsc, with its own label and tooltip keys.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceGroupDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceGroupDsc
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.ResourceGroupDsc
                    If ChangePropertyValue(ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc") Then
                        RaisePropertyChanged("ResourceGroupDsc")
                        ' ResourceGroupDsc_Visible is raised with the value because it reads the
                        ' value in Browse mode.
                        RaisePropertyChanged("ResourceGroupDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("ResourceGroupDsc", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ResourceGroupDsc", s) Then
                ' The default caption is "Resource Group".
                Return XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' A blank group description hides the field in Browse mode,
                            ' independently of ResourceDsc.
                            If ResourceGroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("ResourceGroupDsc")
            If tt = "" Then
                Return "Enter ResourceGroupDsc"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Same string pattern as ResourceDsc, with its own label and tooltip keys.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public Property ResourceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceTypeDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceTypeDsc
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.ResourceTypeDsc
                    If ChangePropertyValue(ItemModel.ResourceTypeDsc, value, "ResourceTypeDsc") Then
                        RaisePropertyChanged("ResourceTypeDsc")
                        ' ResourceTypeDsc_Visible is raised with the value because it reads the
                        ' value in Browse mode.
                        RaisePropertyChanged("ResourceTypeDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("ResourceTypeDsc", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceTypeDsc_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ResourceTypeDsc", s) Then
                ' The default caption is "Resource Type".
                Return XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' A blank type description hides the field in Browse mode,
                            ' independently of ResourceDsc and ResourceGroupDsc.
                            If ResourceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("ResourceTypeDsc")
            If tt = "" Then
                Return "Enter ResourceTypeDsc"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Up to 4 characters. Assigning Nothing is ignored, and Nothing or "" hides it in Browse
    ''' mode.
    ''' </summary>
    <VSEditor("", "SEN", MaxLength:=4)>
    Public Property SEN As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SEN Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SEN
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.SEN
                    If ChangePropertyValue(ItemModel.SEN, value, "SEN") Then
                        ' Only SEN is raised. SEN_Visible, which reads this value in Browse mode,
                        ' is not raised with it.
                        RaisePropertyChanged("SEN")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("SEN", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SEN_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SEN", s) Then
                ' The lookup key and the default caption are both "SEN", so the label shows the
                ' field name as it stands unless a translation or user label replaces it.
                Return XperiosLanguage.GetLanguageString("SEN", "SEN")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property SEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Example: any non-blank value up to the editor's 4 characters shows
                            ' the field in Browse mode. Nothing or blank hides it.
                            If SEN = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SEN_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("SEN")
            If tt = "" Then
                Return "Enter SEN"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Display text for StartDateTime. A user-defined format wins. Otherwise the date is shown
    ''' as dd-MMM-yy in the current UI culture, so 5 March 2024 becomes "05-Mar-24" under an
    ''' English culture, and the month abbreviation follows the culture. The time of day is
    ''' dropped.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim s As String = ""
            ' UserGetFormattedValue fills s and reports whether it did. Only a False result falls
            ' through to the culture-based date format.
            If Not UserGetFormattedValue("StartDateTime", s) Then
                ' With no model, StartDateTime is the DateTime default, so this returns
                ' "01-Jan-01".
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            Else
                ' When the hook returns True, s is returned as it stands, whatever it holds.
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable DateTime. "No value" is represented by the DateTime default, not by
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblDiary", "StartDateTime")>
    Public Property StartDateTime As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate converts the text to 1 January 2000 at midnight. StartDateTime_Formatted
                ' then shows this as "01-Jan-00" under an English culture.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StartDateTime
            End If
            ' Nothing converts to DateTime's default, 1 January 0001 at midnight.
            Return Nothing
        End Get
        Set(value As DateTime)
            ' There is no value guard. Once a model exists, every DateTime is written and marked,
            ' the default value included.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As DateTime = ItemModel.StartDateTime
                If ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") Then
                    RaisePropertyChanged("StartDateTime")
                    ' StartDateTime_Formatted is derived from this value, so it is re-raised
                    ' to keep the displayed text in step.
                    RaisePropertyChanged("StartDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("StartDateTime", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("StartDateTime", s) Then
                ' The default caption is "Start Date Time". The formatted text has no label of its
                ' own.
                Return XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Comparing with Nothing compares with the DateTime default. Only
                            ' that exact value, such as a row with no model, hides in Browse
                            ' mode. Any real date shows.
                            If StartDateTime = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("StartDateTime")
            If tt = "" Then
                Return "Enter StartDateTime"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Up to 250 characters. This is a separate field from SubjectID, but SubjectID_ToolTip
    ''' reads this field's tooltip key.
    ''' </summary>
    <VSEditor("tblDiary", "Subject", MaxLength:=250)>
    Public Property Subject As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Subject Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Subject
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.Subject
                    If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
                        ' Only Subject is raised. Subject_Visible, which reads this value in
                        ' Browse mode, is not raised with it.
                        RaisePropertyChanged("Subject")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("Subject", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Subject", s) Then
                Return XperiosLanguage.GetLanguageString("Subject", "Subject")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Example: any non-blank subject text shows the field in Browse mode.
                            ' Nothing or blank hides it.
                            If Subject = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("Subject")
            If tt = "" Then
                Return "Enter Subject"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid. Visibility and IsChecked test only for Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "SubjectID")>
    Public Property SubjectID As Guid?
        Get
            ' Design mode returns a fixed placeholder Guid rather than Nothing, so
            ' SubjectID_IsChecked reads True in a designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SubjectID
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Nothing is accepted here, which is how SubjectID_IsChecked clears the subject.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Guid? = ItemModel.SubjectID
                If ChangePropertyValue(ItemModel.SubjectID, value, "SubjectID") Then
                    RaisePropertyChanged("SubjectID")
                    ' SubjectID_Visible is raised with the value because in Browse mode it depends
                    ' on whether SubjectID is Nothing.
                    RaisePropertyChanged("SubjectID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("SubjectID", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property SubjectID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SubjectID", s) Then
                Return XperiosLanguage.GetLanguageString("SubjectID", "Subject ID")
            Else
                Return s
            End If
        End Get
    End Property

    Public Property SubjectID_IsChecked As Boolean
        Get
            ' Checked reflects only whether a subject is set.
            Return SubjectID IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldvalue As Boolean
            oldvalue = SubjectID IsNot Nothing
            ' Unticking writes Nothing through the SubjectID setter, so all of its marking runs.
            ' Ticking writes nothing.
            If value = False Then
                SubjectID = Nothing
            End If
            RaisePropertyChanged("SubjectID_IsChecked")
            RaisePropertyChanged("SubjectID_Visible")
            PropertyModified("SubjectID_IsChecked", oldvalue)
        End Set
    End Property

    Public ReadOnly Property SubjectID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubjectID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Any non-Nothing SubjectID shows in Browse mode.
                            If SubjectID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubjectID_ToolTip As String
        Get
            ' The key "Subject" is shared with Subject_ToolTip, so one user-defined tooltip
            ' covers both fields.
            Dim tt As String = UserDefinedToolTip("Subject")
            If tt = "" Then
                Return "Enter Subject"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Up to 20 characters. Assigning Nothing is ignored.
    ''' </summary>
    <VSEditor("tblDiary", "TeachingGroup", MaxLength:=20)>
    Public Property TeachingGroup As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeachingGroup Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TeachingGroup
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldvalue As String = ItemModel.TeachingGroup
                    If ChangePropertyValue(ItemModel.TeachingGroup, value, "TeachingGroup") Then
                        ' Only TeachingGroup is raised. TeachingGroup_Visible is not raised with
                        ' it.
                        RaisePropertyChanged("TeachingGroup")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("TeachingGroup", oldvalue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TeachingGroup_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TeachingGroup", s) Then
                Return XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property TeachingGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Example: any non-blank group name shows the field in Browse mode.
                            ' Nothing or blank hides it.
                            If TeachingGroup = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeachingGroup_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip("TeachingGroup")
            If tt = "" Then
                Return "Enter TeachingGroup"
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid. Under AutoHideNoData it is visible in every view mode.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TuitionApplicant
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' There is no value guard. Once a model exists, any Guid is written and marked.
            If ItemModel IsNot Nothing Then
                Dim oldvalue As Guid = ItemModel.TuitionApplicant
                If ChangePropertyValue(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                    ' Only TuitionApplicant is raised, since its visibility does not read the
                    ' value.
                    RaisePropertyChanged("TuitionApplicant")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TuitionApplicant", oldvalue)
            End If
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TuitionApplicant", s) Then
                ' The default caption is "Tuition Applicant".
                Return XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideNoData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' The value is not consulted for visibility.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            ' Unlike PupilID_ToolTip, this tooltip is read under the field's own name.
            Dim tt As String = UserDefinedToolTip("TuitionApplicant")
            If tt = "" Then
                Return "Enter TuitionApplicant"
            End If
            Return tt
        End Get
    End Property

#End Region

#Region " -=== Standard Methods ===- "

#End Region

#Region " -=== Relationship Properties and Methods ===- "

#End Region

#Region " -=== Interface Properties and Methods ===- "

    ''' <summary>
    ''' Forwards to the parent collection. It returns Nothing for a row with no parent, such as
    ''' one built in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Only ParentCollection is guarded here. The result is whatever the collection
            ' reports, and that can itself be Nothing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same forwarding as ParentUpdateableViewModel. It is Nothing whenever ParentCollection is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' ParentCollection is evaluated on each read rather than cached, so the result always
            ' follows the current ParentListCollection.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

End Class
