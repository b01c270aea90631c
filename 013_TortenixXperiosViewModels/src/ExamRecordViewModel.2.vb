' Presents one exam record to the UI as bindable properties, and most fields come with label,
' tooltip and visibility hooks. Optional ID fields also get check-box hooks. Field getters read
' the wrapped ItemModel first, fall back to the lookup view model when there is no item model, and
' return placeholders in design mode. Setters write through to ItemModel, raise notifications for
' the field and its dependent properties, flag the item and any attached parent collection as
' modified, and pass the old value to PropertyModified. Lookup lists come from the parent
' collection when there is one, and the Activity_ fields read from the selected activity lookup.
Partial Public Class ExamRecordViewModel

    ''' <summary>
    ''' Property Edit Hooks for Property: GroupMemberID
    ''' </summary>
    Public Property GroupMemberID_IsChecked As Boolean
        Get
            ' The check state is not stored: the box reads as ticked exactly when GroupMemberID
            ' holds a value.
            Return GroupMemberID.HasValue
        End Get
        Set(value As Boolean)
            ' The state before any change is captured so that PropertyModified receives the old
            ' check value.
            Dim bCheck As Boolean = GroupMemberID.HasValue()
            ' Unticking clears the ID. Ticking changes no data here, so the getter shows the box
            ' ticked only once GroupMemberID gets a value by other means.
            If value = False Then
                GroupMemberID = Nothing
            End If

            RaisePropertyChanged("GroupMemberID_IsChecked")
            ' In edit mode, visibility depends on whether the ID has a value, so the visibility
            ' binding is refreshed together with the check state.
            RaisePropertyChanged("GroupMemberID_Visible")
            PropertyModified("GroupMemberID_IsChecked", bCheck, True)
        End Set
    End Property

    Public ReadOnly Property GroupMemberID_Visible As Boolean
        Get
            ' User code can force the field shown or hidden. The default rule applies only when it
            ' returns Notspecified, and any other result hides the field.
            Select Case UserCodeCheckVisibility("GroupMemberID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Proceed with default rule for visibility
                    If ViewMode = TortenixCoreEnums.ViewModelMode.EditMode Then
                        ' In edit mode an unset ID hides the field, while every other view mode
                        ' shows it.
                        Return GroupMemberID.HasValue()
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ToolTip() As String
        Get
            ' A user-defined tooltip takes priority, and an empty result means none is defined.
            Dim sTooltipDsc As String = UserDefinedToolTip("GroupMemberID")
            If sTooltipDsc = "" Then
                ' Falls back to the localised string keyed GroupMemberID_ToolTip, passing the
                ' English text along with the key.
                sTooltipDsc = XperiosLanguage.GetLanguageString("GroupMemberID_ToolTip", "Enter Group Member ID")
            End If
            Return sTooltipDsc
        End Get
    End Property

    ''' <summary>
    ''' Property Edit Hooks for Property: LevelAchieved
    ''' </summary>
    <VSEditor("tblExamRecord", "LevelAchieved", MaxLength:=20)>
    Public Property LevelAchieved As String
        Get

            ' In design mode a placeholder text is returned, so designer surfaces show something
            ' without a model.
            If Bootstrapper.IsDesignMode = True Then
                Return "(LevelAchieved Value)"
            End If

            ' The stored item is read first. The lookup view model is consulted only when no item
            ' model is attached, and Nothing is returned when neither exists.
            If ItemModel IsNot Nothing Then
                Return ItemModel.LevelAchieved
            End If

            If LKExamRecordViewModel IsNot Nothing Then
                Return LKExamRecordViewModel.GetValue(Of String)("LevelAchieved")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so this setter cannot clear the field to null. Without
            ' an item model there is nothing to write to, so the call exits.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            ' The old value is kept so PropertyModified can report it after the write.
            Dim oPropertyValue = ItemModel.LevelAchieved
            ' ChangePropertyValue assigns to the model field and reports whether the value
            ' changed, and the notification is raised only on a real change.
            If ChangePropertyValue(ItemModel.LevelAchieved, value, "LevelAchieved") Then RaisePropertyChanged("LevelAchieved")
            ' The lines from here run even when the value was unchanged, marking the model, the
            ' attached parent collection and this item as modified.
            ItemModel.MarkAsModified()
            ' Only attached items flag the collection, because only those were added to its list.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("LevelAchieved", oPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property LevelAchieved_Label() As String
        Get
            Dim sLabelDsc As String = ""

            ' UserGetLabelDsc returning False gives the localised "LevelAchieved" string.
            ' Otherwise sLabelDsc is returned, which stays empty unless the call fills it.
            If UserGetLabelDsc("LevelAchieved", sLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("LevelAchieved", "Level Achieved")
            Else
                Return sLabelDsc
            End If

        End Get
    End Property


    Public ReadOnly Property LevelAchieved_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LevelAchieved")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Proceed with default rule for visibility
                    If ViewMode = TortenixCoreEnums.ViewModelMode.EditMode Then
                        ' In VB a Nothing string compares equal to "", so in edit mode both a null
                        ' and an empty value hide the field. For example, "Merit" keeps it
                        ' visible.
                        If LevelAchieved = "" Then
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

    Public ReadOnly Property LevelAchieved_ToolTip() As String
        Get
            Dim sTooltipDsc As String = UserDefinedToolTip("LevelAchieved")
            ' An empty user tooltip falls through to the localised text for this field.
            If sTooltipDsc = "" Then
                sTooltipDsc = XperiosLanguage.GetLanguageString("LevelAchieved_ToolTip", "Enter Level Achieved")
            End If
            Return sTooltipDsc
        End Get
    End Property

    ''' <summary>
    ''' Property Edit Hooks for Property: Notes
    ''' </summary>
    <VSEditor("tblExamRecord", "Notes", MaxLength:=250)>
    Public Property Notes As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return "(Notes Value)"
            End If

            ' Same read order as LevelAchieved: item model, then lookup view model, then Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Notes
            End If

            If LKExamRecordViewModel IsNot Nothing Then
                Return LKExamRecordViewModel.GetValue(Of String)("Notes")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is skipped, but an empty string is written, so assigning "" is the
            ' way this setter clears the notes.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim oPropertyValue = ItemModel.Notes
            If ChangePropertyValue(ItemModel.Notes, value, "Notes") Then RaisePropertyChanged("Notes")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' The old notes text is passed along with the property name so listeners can compare
            ' before and after.
            PropertyModified("Notes", oPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property Notes_Label() As String
        Get
            Dim sLabelDsc As String = ""

            If UserGetLabelDsc("Notes", sLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Notes", "Notes")
            Else
                Return sLabelDsc
            End If

        End Get
    End Property


    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Proceed with default rule for visibility
                    If ViewMode = TortenixCoreEnums.ViewModelMode.EditMode Then
                        ' A value made only of spaces does not equal "", so such notes keep the
                        ' field visible in edit mode.
                        If Notes = "" Then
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

    Public ReadOnly Property Notes_ToolTip() As String
        Get
            Dim sTooltipDsc As String = UserDefinedToolTip("Notes")
            If sTooltipDsc = "" Then
                sTooltipDsc = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            End If
            Return sTooltipDsc
        End Get
    End Property

    ''' <summary>
    ''' Property Edit Hooks for Property: PupilID
    ''' </summary>
    <VSEditor("tblExamRecord", "PupilID")>
    Public Property PupilID As System.Guid
        Get

            ' The property is a non-nullable Guid, so the design-mode placeholder is a fixed Guid
            ' rather than text.
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.PupilID
            End If

            If LKExamRecordViewModel IsNot Nothing Then
                Return LKExamRecordViewModel.GetValue(Of System.Guid)("PupilID")
            End If
            ' Returning Nothing from a non-nullable Guid property yields Guid.Empty, so a record
            ' with neither model nor lookup reads as an empty Guid, not null.
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' PupilID is a non-nullable Guid, so unlike the string setters there is no Nothing
            ' check; only a missing item model stops the write.
            If ItemModel Is Nothing Then Exit Property
            Dim oPropertyValue = ItemModel.PupilID
            If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                RaisePropertyChanged("PupilID")
                ' The pupil lookup selection is bound to this ID, so it is refreshed whenever the
                ' ID actually changes.
                RaisePropertyChanged("PupilID_PupilIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PupilID", oPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Label() As String
        Get
            Dim sLabelDsc As String = ""

            If UserGetLabelDsc("PupilID", sLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Else
                Return sLabelDsc
            End If

        End Get
    End Property


    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            ' User overrides still apply, so only a Hide result or an unknown result can hide
            ' PupilID.
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Proceed with default rule for visibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModelMode.UpdateMode
                            Return True
                        Case TortenixCoreEnums.ViewModelMode.EditMode
                            Return True
                        Case TortenixCoreEnums.ViewModelMode.DeleteMode
                            Return True
                        Case TortenixCoreEnums.ViewModelMode.AddMode
                            Return True
                        Case TortenixCoreEnums.ViewModelMode.ReadOnlyMode
                            Return True
                    End Select
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip() As String
        Get
            Dim sTooltipDsc As String = UserDefinedToolTip("PupilID")
            If sTooltipDsc = "" Then
                sTooltipDsc = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            End If
            Return sTooltipDsc
        End Get
    End Property

    ''' <summary>
    ''' Property Edit Hooks for Property: Subject
    ''' </summary>
    <VSEditor("tblExamRecord", "Subject")>
    Public Property Subject As System.Guid?
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' An unset Subject returns Nothing, an empty nullable Guid. The lookup view model
                ' is therefore never reached while an item model exists.
                If ItemModel.Subject.HasValue = True Then
                    Return ItemModel.Subject
                Else
                    Return Nothing
                End If
            End If

            If LKExamRecordViewModel IsNot Nothing Then
                Return LKExamRecordViewModel.GetValue(Of System.Guid?)("Subject")
            End If
            Return Nothing
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oPropertyValue = ItemModel.Subject
            ' A real change also refreshes Subject_Visible, which depends on HasValue in edit
            ' mode, and the subject lookup selection bound to the ID.
            If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
                RaisePropertyChanged("Subject")
                RaisePropertyChanged("Subject_Visible")
                RaisePropertyChanged("Subject_SubjectLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Subject", oPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property Subject_Label() As String
        Get
            Dim sLabelDsc As String = ""

            If UserGetLabelDsc("Subject", sLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Subject", "Subject")
            Else
                Return sLabelDsc
            End If

        End Get
    End Property

    Public Property Subject_IsChecked As Boolean
        Get
            Return Subject.HasValue
        End Get
        Set(value As Boolean)
            ' The old check state is recorded before clearing or defaulting, for PropertyModified
            ' at the end.
            Dim bCheck As Boolean = Subject.HasValue()
            If value = False Then
                Subject = Nothing
            Else
                ' Ticking needs at least one available subject. With none, a message asks the user
                ' to define one, Subject stays unset and the box keeps reading unticked.
                If AvailableSubjectLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Subject_Label, "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
                Else
                    ' The first available subject becomes the default selection through
                    ' Subject_SubjectLK. For example, with three subjects listed, the one at index
                    ' 0 is chosen.
                    Subject_SubjectLK = AvailableSubjectLK(0)
                    RaisePropertyChanged("Subject_SubjectLK")
                End If
            End If

            ' These are raised in every branch, so bindings re-read the check state, which shows
            ' whether a value was actually set.
            RaisePropertyChanged("Subject_IsChecked")
            RaisePropertyChanged("Subject_Visible")
            PropertyModified("Subject_IsChecked", bCheck, True)
        End Set
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Proceed with default rule for visibility
                    If ViewMode = TortenixCoreEnums.ViewModelMode.EditMode Then
                        ' This follows the same rule as GroupMemberID: a Subject with no value is
                        ' hidden only in edit mode.
                        Return Subject.HasValue()
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Subject_ToolTip() As String
        Get
            Dim sTooltipDsc As String = UserDefinedToolTip("Subject")
            If sTooltipDsc = "" Then
                sTooltipDsc = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            End If
            Return sTooltipDsc
        End Get
    End Property

    ''' <summary>
    ''' Property Edit Hooks for Property: TeacherID
    ''' </summary>
    <VSEditor("tblExamRecord", "TeacherID")>
    Public Property TeacherID As System.Guid?
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Same read order as Subject: an item model with no TeacherID returns Nothing without
            ' consulting the lookup view model.
            If ItemModel IsNot Nothing Then
                If ItemModel.TeacherID.HasValue = True Then
                    Return ItemModel.TeacherID
                Else
                    Return Nothing
                End If
            End If

            If LKExamRecordViewModel IsNot Nothing Then
                Return LKExamRecordViewModel.GetValue(Of System.Guid?)("TeacherID")
            End If
            Return Nothing
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oPropertyValue = ItemModel.TeacherID
            ' The visibility and teacher lookup bindings are refreshed only when the ID really
            ' changed.
            If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
                RaisePropertyChanged("TeacherID")
                RaisePropertyChanged("TeacherID_Visible")
                RaisePropertyChanged("TeacherID_TeacherIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TeacherID", oPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherID_Label() As String
        Get
            Dim sLabelDsc As String = ""

            If UserGetLabelDsc("TeacherID", sLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            Else
                Return sLabelDsc
            End If

        End Get
    End Property

    Public Property TeacherID_IsChecked As Boolean
        Get
            Return TeacherID.HasValue
        End Get
        Set(value As Boolean)
            Dim bCheck As Boolean = TeacherID.HasValue()
            If value = False Then
                TeacherID = Nothing
            Else
                ' Ticking defaults to the first available teacher. With zero teachers the message
                ' is shown instead and TeacherID stays Nothing, so the box reads unticked.
                If AvailableTeacherLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & TeacherID_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
                Else
                    TeacherID_TeacherLK = AvailableTeacherLK(0)
                    RaisePropertyChanged("TeacherID_TeacherLK")
                End If
            End If

            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            PropertyModified("TeacherID_IsChecked", bCheck, True)
        End Set
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Proceed with default rule for visibility
                    If ViewMode = TortenixCoreEnums.ViewModelMode.EditMode Then
                        ' In edit mode the field shows only while a teacher is assigned.
                        Return TeacherID.HasValue()
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip() As String
        Get
            Dim sTooltipDsc As String = UserDefinedToolTip("TeacherID")
            If sTooltipDsc = "" Then
                sTooltipDsc = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            End If
            Return sTooltipDsc
        End Get
    End Property

    ''' <summary>
    ''' Property Edit Hooks for Property: TuitionApplicant
    ''' </summary>
    <VSEditor("tblExamRecord", "TuitionApplicant")>
    Public Property TuitionApplicant As System.Guid?
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' An item model is present, so an empty TuitionApplicant returns Nothing and the
            ' lookup fallback is skipped.
            If ItemModel IsNot Nothing Then
                If ItemModel.TuitionApplicant.HasValue = True Then
                    Return ItemModel.TuitionApplicant
                Else
                    Return Nothing
                End If
            End If

            If LKExamRecordViewModel IsNot Nothing Then
                Return LKExamRecordViewModel.GetValue(Of System.Guid?)("TuitionApplicant")
            End If
            Return Nothing
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oPropertyValue = ItemModel.TuitionApplicant
            ' The visibility and applicant lookup bindings follow the ID, so they are refreshed
            ' only on a real change.
            If ChangePropertyValue(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                RaisePropertyChanged("TuitionApplicant")
                RaisePropertyChanged("TuitionApplicant_Visible")
                RaisePropertyChanged("TuitionApplicant_TuitionApplicantLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TuitionApplicant", oPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label() As String
        Get
            Dim sLabelDsc As String = ""

            If UserGetLabelDsc("TuitionApplicant", sLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            Else
                Return sLabelDsc
            End If

        End Get
    End Property

    Public Property TuitionApplicant_IsChecked As Boolean
        Get
            Return TuitionApplicant.HasValue
        End Get
        Set(value As Boolean)
            Dim bCheck As Boolean = TuitionApplicant.HasValue()
            ' Unlike Subject and TeacherID, ticking picks no default here, so the box stays
            ' unticked until TuitionApplicant is given a value elsewhere.
            If value = False Then
                TuitionApplicant = Nothing
            End If

            RaisePropertyChanged("TuitionApplicant_IsChecked")
            RaisePropertyChanged("TuitionApplicant_Visible")
            PropertyModified("TuitionApplicant_IsChecked", bCheck, True)
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Proceed with default rule for visibility
                    If ViewMode = TortenixCoreEnums.ViewModelMode.EditMode Then
                        ' Edit mode hides the field while no applicant is set, and other modes
                        ' always show it.
                        Return TuitionApplicant.HasValue()
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip() As String
        Get
            Dim sTooltipDsc As String = UserDefinedToolTip("TuitionApplicant")
            If sTooltipDsc = "" Then
                sTooltipDsc = XperiosLanguage.GetLanguageString("TuitionApplicant_ToolTip", "Enter Tuition Applicant")
            End If
            Return sTooltipDsc
        End Get
    End Property


    ''' <summary>
    ''' Exposes the base LKViewModel under its concrete lookup type. The field getters above read
    ''' from it when ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKExamRecordViewModel() As LKExamRecordViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' A detached item with no parent collection has no root, so this returns Nothing; otherwise
    ''' the collection's root view model is used.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' The collection, model, lookup view model, attach flag and complex flag are all set before
    ''' InitialiseViewModel is called.
    ''' </summary>
    Public Sub New(ParentCollection As ExamRecordViewModelCollection, Attach As Boolean, ItemModel As Tortenix.Xperios.Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        'Use this new form when we are creating child items from a grandparent viewmodel i.e. List Item from parent grand collection 
        Me.ParentListCollection = ParentCollection
        ' The parent view model is taken from the collection, or is Nothing when no collection is
        ' given.
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        ' The setters check Attached before flagging ParentCollection as modified, so this flag
        ' decides whether edits reach the collection.
        Me.Attached = Attach            'Only when attach is set will the item be added to the collection list
        Me.ComplexViewModel = ComplexViewModel

        ' Attach True needs a non-Nothing collection, because the item adds itself to the
        ' collection's VmList here.
        If Attach = True Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        ' ItemTypeDsc is set before initialisation runs.
        Me.ItemTypeDsc = "ExamRecords"
        Call InitialiseViewModel()

    End Sub
    Protected Overrides Sub InitLookupViewModel()
        ' Builds a lookup view model around a new, empty LKExamRecordModel and stores it in
        ' LKViewModel, where the field getters look when there is no item model.
        Dim oLKViewModel As New LKExamRecordViewModel

        oLKViewModel.LKExamRecordModel = New Models.LKExamRecordModel()
        Me.LKViewModel = oLKViewModel

    End Sub


    Public Property ActivityLK As System.Collections.Generic.List(Of LKActivityViewModel)
        Get
            ' Items in a collection share the collection's list, and the local field is read only
            ' when there is no parent collection.
            If ParentCollection Is Nothing = False Then Return ParentCollection.ActivityLK
            Return m_ActivityLK
        End Get
        Set(value As System.Collections.Generic.List(Of LKActivityViewModel))
            ' The setter always writes the local field, which the getter reads only when
            ' ParentCollection is Nothing. The notification uses the name "Activity".
            If ChangePropertyValue(m_ActivityLK, value) Then RaisePropertyChanged("Activity")
        End Set
    End Property

    Public ReadOnly Property AvailableActivityLK As System.Collections.Generic.List(Of LKActivityViewModel)
        Get
            ' A list from GetAvailableLK takes priority and is copied into a new List. Otherwise
            ' the full list is filtered under the "Activity" name, and Nothing is returned if
            ' neither exists.
            Dim oList = GetAvailableLK(Of LKActivityViewModel)()
            If oList Is Nothing = False Then Return oList.ToList
            If ActivityLK Is Nothing = False Then Return FilterLookup(Of LKActivityViewModel)("Activity", ActivityLK)
            Return Nothing
        End Get
    End Property

    Public Property ExamBoardLK As System.Collections.Generic.List(Of LKExamBoardViewModel)
        Get
            ' The collection's shared exam board list takes priority over the local field.
            If ParentCollection Is Nothing = False Then Return ParentCollection.ExamBoardLK
            Return m_ExamBoardLK
        End Get
        Set(value As System.Collections.Generic.List(Of LKExamBoardViewModel))
            If ChangePropertyValue(m_ExamBoardLK, value) Then RaisePropertyChanged("ExamBoard")
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardLK As System.Collections.Generic.List(Of LKExamBoardViewModel)
        Get
            ' The same order as AvailableActivityLK: the available list first, then the full list
            ' filtered under "ExamBoard", then Nothing.
            Dim oList = GetAvailableLK(Of LKExamBoardViewModel)()
            If oList Is Nothing = False Then Return oList.ToList
            If ExamBoardLK Is Nothing = False Then Return FilterLookup(Of LKExamBoardViewModel)("ExamBoard", ExamBoardLK)
            Return Nothing
        End Get
    End Property

    Public Property ExamBoardGradeLK As System.Collections.Generic.List(Of LKExamBoardGradeViewModel)
        Get
            ' The grade list follows the same sharing rule as the other lookups.
            If ParentCollection Is Nothing = False Then Return ParentCollection.ExamBoardGradeLK
            Return m_ExamBoardGradeLK
        End Get
        Set(value As System.Collections.Generic.List(Of LKExamBoardGradeViewModel))
            If ChangePropertyValue(m_ExamBoardGradeLK, value) Then RaisePropertyChanged("ExamBoardGrade")
        End Set
    End Property

    Public ReadOnly Property AvailableExamBoardGradeLK As System.Collections.Generic.List(Of LKExamBoardGradeViewModel)
        Get
            ' GetAvailableLK first, then the full grade list filtered under "ExamBoardGrade", then
            ' Nothing.
            Dim oList = GetAvailableLK(Of LKExamBoardGradeViewModel)()
            If oList Is Nothing = False Then Return oList.ToList
            If ExamBoardGradeLK Is Nothing = False Then Return FilterLookup(Of LKExamBoardGradeViewModel)("ExamBoardGrade", ExamBoardGradeLK)
            Return Nothing
        End Get
    End Property

    Public Property SubjectLK As System.Collections.Generic.List(Of LKSubjectViewModel)
        Get
            ' Subject_IsChecked uses this list indirectly, through AvailableSubjectLK, to find a
            ' default subject.
            If ParentCollection Is Nothing = False Then Return ParentCollection.SubjectLK
            Return m_SubjectLK
        End Get
        Set(value As System.Collections.Generic.List(Of LKSubjectViewModel))
            If ChangePropertyValue(m_SubjectLK, value) Then RaisePropertyChanged("Subject")
        End Set
    End Property

    Public ReadOnly Property AvailableSubjectLK As System.Collections.Generic.List(Of LKSubjectViewModel)
        Get
            ' Subject_IsChecked counts this result and takes its first entry, so its order decides
            ' the default subject.
            Dim oList = GetAvailableLK(Of LKSubjectViewModel)()
            If oList Is Nothing = False Then Return oList.ToList
            If SubjectLK Is Nothing = False Then Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
            Return Nothing
        End Get
    End Property

    Public Property TeacherLK As System.Collections.Generic.List(Of LKTeacherViewModel)
        Get
            ' The shared collection list takes priority here as well, and the local field is read
            ' only when there is no parent collection.
            If ParentCollection Is Nothing = False Then Return ParentCollection.TeacherLK
            Return m_TeacherLK
        End Get
        Set(value As System.Collections.Generic.List(Of LKTeacherViewModel))
            If ChangePropertyValue(m_TeacherLK, value) Then RaisePropertyChanged("Teacher")
        End Set
    End Property

    Public ReadOnly Property AvailableTeacherLK As System.Collections.Generic.List(Of LKTeacherViewModel)
        Get
            ' TeacherID_IsChecked takes the first entry of this list as its default teacher.
            Dim oList = GetAvailableLK(Of LKTeacherViewModel)()
            If oList Is Nothing = False Then Return oList.ToList
            If TeacherLK Is Nothing = False Then Return FilterLookup(Of LKTeacherViewModel)("Teacher", TeacherLK)
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Property Edit Hooks for Property: ActivityDsc
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property Activity_ActivityDsc As String
        Get

            ' The design-mode placeholder matches the text placeholders used for the record's own
            ' string fields.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ActivityDsc Value)"
            End If

            ' With no activity selected, the null-conditional yields Nothing, which the visibility
            ' rule below treats as empty.
            Return Activity_ActivityLK?.ActivityDsc
        End Get
    End Property

    Public ReadOnly Property Activity_ActivityDsc_Label() As String
        Get
            Dim sLabelDsc As String = ""

            ' The user label key carries the Activity_ prefix, while the localised fallback key is
            ' plain "ActivityDsc".
            If UserGetLabelDsc("Activity_ActivityDsc", sLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Else
                Return sLabelDsc
            End If

        End Get
    End Property

    Public ReadOnly Property Activity_ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Proceed with default rule for visibility
                    If ViewMode = TortenixCoreEnums.ViewModelMode.EditMode Then
                        ' A missing activity gives Nothing here, and Nothing equals "", so in edit
                        ' mode the description is hidden until an activity with text is selected.
                        If Activity_ActivityDsc = "" Then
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
    ''' Property Edit Hooks for Property: ActivityGroup
    ''' </summary>
    <VSEditor("tblActivity", "ActivityGroup")>
    Public ReadOnly Property Activity_ActivityGroup As System.Guid
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' A non-nullable Guid needs a value, so a missing activity maps to Guid.Empty instead
            ' of null.
            Return If(Activity_ActivityLK?.ActivityGroup, System.Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property Activity_ActivityGroup_Label() As String
        Get
            Dim sLabelDsc As String = ""

            If UserGetLabelDsc("Activity_ActivityGroup", sLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
            Else
                Return sLabelDsc
            End If

        End Get
    End Property

    Public ReadOnly Property Activity_ActivityGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_ActivityGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Proceed with default rule for visibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModelMode.UpdateMode
                            Return True
                        Case TortenixCoreEnums.ViewModelMode.EditMode
                            Return True
                        Case TortenixCoreEnums.ViewModelMode.DeleteMode
                            Return True
                        Case TortenixCoreEnums.ViewModelMode.AddMode
                            Return True
                        Case TortenixCoreEnums.ViewModelMode.ReadOnlyMode
                            Return True
                    End Select
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Property Edit Hooks for Property: ResourceGroup
    ''' </summary>
    <VSEditor("tblActivity", "ResourceGroup")>
    Public ReadOnly Property Activity_ResourceGroup As System.Guid?
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' This property is nullable, so the result is null both when no activity is selected
            ' and when the activity has no resource group.
            Return Activity_ActivityLK?.ResourceGroup
        End Get

    End Property

    Public ReadOnly Property Activity_ResourceGroup_Label() As String
        Get
            Dim sLabelDsc As String = ""

            ' As with the other Activity_ labels, the user key is prefixed while the language key
            ' is not.
            If UserGetLabelDsc("Activity_ResourceGroup", sLabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            Else
                Return sLabelDsc
            End If

        End Get
    End Property

End Class
