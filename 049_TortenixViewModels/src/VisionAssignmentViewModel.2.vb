' Presents one vision assignment record to the UI as bindable properties, each with a label,
' visibility rule and tooltip, and, for nullable fields, a checkbox toggle and formatted text.
' Getters read the ItemModel first, fall back to the lookup view model, and return fixed
' placeholders while Bootstrapper.isDesignMode is set. Setters write through ChangePropertyValue,
' then mark the item model, this view model and, when attached, the parent collection as modified,
' and report the old value through PropertyModified. The constructor must store ParentCollection
' before initialisation, because the child item collection and the lookup lists are resolved
' through it.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' MaxLength of 255 on the editor attribute limits the note to 255 characters in the generated
    ''' editor.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerResponseNote", MaxLength:=255)>
    Public Property PartnerResponseNote() As String
        Get
            ' Sources are tried in a fixed order: design placeholder, then the loaded item model,
            ' then the lookup view model by column name, and Nothing when neither model exists.
            If Bootstrapper.isDesignMode Then
                Return "(PartnerResponseNote Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PartnerResponseNote
            ElseIf LKVisionAssignmentViewModel IsNot Nothing Then
                Return LKVisionAssignmentViewModel.GetValue(Of String)("PartnerResponseNote")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored entirely: the model keeps its text and no modified flag
            ' is raised. Clearing the note therefore needs an empty string, not Nothing.
            If value IsNot Nothing Then
                ' Captured before ChangePropertyValue so PropertyModified can report what the
                ' field held before the edit.
                Dim oldValue As String = ItemModel.PartnerResponseNote
                If ChangePropertyValue(ItemModel.PartnerResponseNote, value, "PartnerResponseNote") Then
                    RaisePropertyChanged("PartnerResponseNote")
                End If
                ' These flags are set even when ChangePropertyValue reports no change, so
                ' assigning the same text still marks the record and its collection dirty.
                ItemModel.MarkAsModified()
                ' Only an attached view model pushes the dirty flag up to its collection; a
                ' detached one is tracked on its own.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PartnerResponseNote", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PartnerResponseNote_Label() As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc fills label by reference and returns True when a user-defined
            ' caption exists; otherwise the localised text for the key is used, with "Partner
            ' Response Note" as the default.
            If Not UserGetLabelDsc("PartnerResponseNote", label) Then
                label = EnsembleViewModel.GetTextString("PartnerResponseNote", "Partner Response Note")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PartnerResponseNote_Visible() As Boolean
        Get
            ' Explicit Hidden or Visible results win. Under Default, the field is hidden only in
            ' View mode when the note is empty. Any other enum value hides it.
            Select Case UserCodeCheckVisibility("PartnerResponseNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string equals "", so a note that was never set is hidden
                        ' as well.
                        If PartnerResponseNote = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PartnerResponseNote_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("PartnerResponseNote")
            ' A Nothing tooltip also compares equal to "", so both fall back to the generated
            ' "Enter ..." text.
            If toolTip = "" Then
                toolTip = "Enter PartnerResponseNote"
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblVisionAssignment", "Moderator")>
    Public Property Moderator() As Guid?
        Get
            ' The HasValue test yields the same result as returning ItemModel.Moderator directly;
            ' a missing moderator comes back as a Nullable with no value.
            Dim result As Guid?
            If Bootstrapper.isDesignMode Then
                ' A fixed placeholder Guid is shown at design time so the bound control renders.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Moderator.HasValue Then
                    result = ItemModel.Moderator
                Else
                    result = Nothing
                End If
            ElseIf LKVisionAssignmentViewModel IsNot Nothing Then
                result = LKVisionAssignmentViewModel.GetValue(Of Guid?)("Moderator")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(ByVal value As Guid?)
            ' Unlike the note fields, Nothing is accepted here and clears the moderator.
            Dim oldValue As Guid? = ItemModel.Moderator
            If ChangePropertyValue(ItemModel.Moderator, value, "Moderator") Then
                RaisePropertyChanged("Moderator")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Moderator", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Moderator_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Moderator", label) Then
                label = EnsembleViewModel.GetTextString("Moderator", "Moderator")
            End If
            Return label
        End Get
    End Property

    Public Property Moderator_IsChecked() As Boolean
        Get
            ' The checkbox state is derived from whether a moderator is set, not stored
            ' separately.
            Return Moderator.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The state is read before the change so PropertyModified receives the previous
            ' checked value.
            Dim oldValue As Boolean = Moderator.HasValue
            If Not value Then
                Moderator = Nothing
            Else
                ' Checking the box needs at least one available teacher. With none, a message is
                ' shown and Moderator stays unchanged, so the checkbox still reads False after the
                ' refresh.
                If AvailableTeacherLK.Count = 0 Then
                    DisplayMessage("Select " & Moderator_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
                Else
                    ' The first entry of AvailableTeacherLK is picked as the default moderator via
                    ' Moderator_TeacherLK.
                    Moderator_TeacherLK = AvailableTeacherLK(0)
                    RaisePropertyChanged("Moderator_TeacherLK")
                End If
            End If
            RaisePropertyChanged("Moderator_IsChecked")
            ' Visibility depends on Moderator.HasValue in View mode, so it is re-queried together
            ' with the checkbox.
            RaisePropertyChanged("Moderator_Visible")
            PropertyModified("Moderator_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Moderator_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset moderator hides the field; in edit modes it stays
                        ' visible so it can be filled.
                        If Not Moderator.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Moderator_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Moderator")
            If toolTip = "" Then
                toolTip = "Enter Moderator"
            End If
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property ModeratorRequested_Formatted() As String
        Get
            Dim formatted As String = ""
            ' A user-supplied format takes precedence. Otherwise the date is rendered as day,
            ' abbreviated month and two-digit year in the current UI culture; for example 1
            ' January 2000 becomes "01-Jan-00" under an English culture. An unset date gives "".
            If Not UserGetFormattedValue("ModeratorRequested", formatted) Then
                If ModeratorRequested.HasValue Then
                    formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorRequested)
                End If
            End If
            Return formatted
        End Get
    End Property

    <VSEditor("tblVisionAssignment", "ModeratorRequested")>
    Public Property ModeratorRequested() As Date?
        Get
            Dim result As Date?
            If Bootstrapper.isDesignMode Then
                ' CDate parses the placeholder using the current culture.
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ModeratorRequested.HasValue Then
                    result = ItemModel.ModeratorRequested
                Else
                    result = Nothing
                End If
            ElseIf LKVisionAssignmentViewModel IsNot Nothing Then
                result = LKVisionAssignmentViewModel.GetValue(Of Date?)("ModeratorRequested")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(ByVal value As Date?)
            Dim oldValue As Date? = ItemModel.ModeratorRequested
            ' The _Formatted text is derived from this value, so its notification is raised
            ' together with the raw field.
            If ChangePropertyValue(ItemModel.ModeratorRequested, value, "ModeratorRequested") Then
                RaisePropertyChanged("ModeratorRequested")
                RaisePropertyChanged("ModeratorRequested_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ModeratorRequested", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ModeratorRequested_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ModeratorRequested", label) Then
                label = EnsembleViewModel.GetTextString("ModeratorRequested", "Moderator Requested")
            End If
            Return label
        End Get
    End Property

    Public Property ModeratorRequested_IsChecked() As Boolean
        Get
            Return ModeratorRequested.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Previous checked state, recorded for PropertyModified.
            Dim oldValue As Boolean = ModeratorRequested.HasValue
            If Not value Then
                ModeratorRequested = Nothing
            Else
                ' Checking stamps today's date with the time stripped. This also overwrites an
                ' existing date: a request dated 5 March that is checked again on 9 March becomes
                ' 9 March.
                ModeratorRequested = DateTime.Now.Date
            End If
            RaisePropertyChanged("ModeratorRequested_IsChecked")
            ' Visibility in View mode follows HasValue, so it is refreshed with the checkbox.
            RaisePropertyChanged("ModeratorRequested_Visible")
            PropertyModified("ModeratorRequested_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ModeratorRequested_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset request date hides the field; edit modes always
                        ' show it.
                        If Not ModeratorRequested.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ModeratorRequested_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ModeratorRequested")
            If toolTip = "" Then
                toolTip = "Enter ModeratorRequested"
            End If
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property ModeratorResponseDate_Formatted() As String
        Get
            Dim formatted As String = ""
            ' Same order as ModeratorRequested_Formatted: user formatter first, then dd-MMM-yy in
            ' the UI culture, "" when no date is set.
            If Not UserGetFormattedValue("ModeratorResponseDate", formatted) Then
                If ModeratorResponseDate.HasValue Then
                    formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorResponseDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    <VSEditor("tblVisionAssignment", "ModeratorResponseDate")>
    Public Property ModeratorResponseDate() As Date?
        Get
            Dim result As Date?
            If Bootstrapper.isDesignMode Then
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ModeratorResponseDate.HasValue Then
                    result = ItemModel.ModeratorResponseDate
                Else
                    result = Nothing
                End If
            ElseIf LKVisionAssignmentViewModel IsNot Nothing Then
                result = LKVisionAssignmentViewModel.GetValue(Of Date?)("ModeratorResponseDate")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(ByVal value As Date?)
            Dim oldValue As Date? = ItemModel.ModeratorResponseDate
            ' Raises the formatted text as well, because it is computed from this date.
            If ChangePropertyValue(ItemModel.ModeratorResponseDate, value, "ModeratorResponseDate") Then
                RaisePropertyChanged("ModeratorResponseDate")
                RaisePropertyChanged("ModeratorResponseDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ModeratorResponseDate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ModeratorResponseDate_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ModeratorResponseDate", label) Then
                label = EnsembleViewModel.GetTextString("ModeratorResponseDate", "Moderator Response Date")
            End If
            Return label
        End Get
    End Property

    Public Property ModeratorResponseDate_IsChecked() As Boolean
        Get
            Return ModeratorResponseDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Captured before the toggle for PropertyModified.
            Dim oldValue As Boolean = ModeratorResponseDate.HasValue
            If Not value Then
                ModeratorResponseDate = Nothing
            Else
                ' Checking sets today's date at midnight and replaces any date already present.
                ModeratorResponseDate = DateTime.Now.Date
            End If
            RaisePropertyChanged("ModeratorResponseDate_IsChecked")
            RaisePropertyChanged("ModeratorResponseDate_Visible")
            PropertyModified("ModeratorResponseDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ModeratorResponseDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when no response date exists.
                        If Not ModeratorResponseDate.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ModeratorResponseDate_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ModeratorResponseDate")
            If toolTip = "" Then
                toolTip = "Enter ModeratorResponseDate"
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblVisionAssignment", "ModeratorResponse")>
    Public Property ModeratorResponse() As Byte
        Get
            ' Non-nullable byte: design mode shows 1, and 0 is returned when no model is
            ' available.
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ModeratorResponse
            ElseIf LKVisionAssignmentViewModel IsNot Nothing Then
                Return LKVisionAssignmentViewModel.GetValue(Of Byte)("ModeratorResponse")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Byte)
            ' No Nothing guard is needed for a Byte; every assignment goes through
            ' ChangePropertyValue.
            Dim oldValue As Byte = ItemModel.ModeratorResponse
            If ChangePropertyValue(ItemModel.ModeratorResponse, value, "ModeratorResponse") Then
                RaisePropertyChanged("ModeratorResponse")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ModeratorResponse", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ModeratorResponse_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ModeratorResponse", label) Then
                label = EnsembleViewModel.GetTextString("ModeratorResponse", "Moderator Response")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ModeratorResponse_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' A Byte always holds a value, so under Default the field is visible in every
                    ' view mode; only user code can hide it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ModeratorResponse_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ModeratorResponse")
            If toolTip = "" Then
                toolTip = "Enter ModeratorResponse"
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblVisionAssignment", "ModeratorResponseNote", MaxLength:=255)>
    Public Property ModeratorResponseNote() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ModeratorResponseNote Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ModeratorResponseNote
            ElseIf LKVisionAssignmentViewModel IsNot Nothing Then
                Return LKVisionAssignmentViewModel.GetValue(Of String)("ModeratorResponseNote")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' As with PartnerResponseNote, Nothing is ignored and only a non-Nothing string
            ' updates the model and the dirty flags.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.ModeratorResponseNote
                If ChangePropertyValue(ItemModel.ModeratorResponseNote, value, "ModeratorResponseNote") Then
                    RaisePropertyChanged("ModeratorResponseNote")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ModeratorResponseNote", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ModeratorResponseNote_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ModeratorResponseNote", label) Then
                label = EnsembleViewModel.GetTextString("ModeratorResponseNote", "Moderator Response Note")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ModeratorResponseNote_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponseNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty and Nothing notes both hide the field in View mode.
                        If ModeratorResponseNote = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ModeratorResponseNote_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ModeratorResponseNote")
            If toolTip = "" Then
                toolTip = "Enter ModeratorResponseNote"
            End If
            Return toolTip
        End Get
    End Property


    Public Property CurrentVisionAssignmentItemViewModel() As VisionAssignmentItemViewModel
        Get
            Return m_CurrentVisionAssignmentItemViewModel
        End Get
        Set(ByVal value As VisionAssignmentItemViewModel)
            ' Notification is raised only when ChangePropertyValue reports a different instance;
            ' no dirty flags are set because this is UI selection state, not record data.
            If ChangePropertyValue(m_CurrentVisionAssignmentItemViewModel, value) Then
                RaisePropertyChanged("CurrentVisionAssignmentItemViewModel")
            End If
        End Set
    End Property


    Public ReadOnly Property FormWidth() As Integer
        Get
            ' A positive user width overrides the default of 800; zero or negative keeps 800.
            ' UserGetFormWidth is evaluated twice.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            End If
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight() As Integer
        Get
            ' Same rule for height: any positive user value, otherwise 620.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            End If
            Return 620
        End Get
    End Property



    Public ReadOnly Property LKVisionAssignmentViewModel() As LKVisionAssignmentViewModel
        Get
            ' DirectCast throws if LKViewModel holds another type; a Nothing LKViewModel yields
            ' Nothing, which makes the getters above return their empty values.
            Return DirectCast(LKViewModel, LKVisionAssignmentViewModel)
        End Get
    End Property

    Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
        Get
            ' Without a parent collection there is no record card to reach, so Nothing is
            ' returned.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            ' The container is likewise taken only from the parent collection.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property


    ' Attach/Detach flag indicates whether we should notify the parent collection
    ' when there are any changes to this entity such as create/modify/delete/undelete
    Public Sub New(ParentCollection As VisionAssignmentViewModelCollection, Attach As Boolean)
        ' ParentCollection must be assigned before ViewModelInitialisation, which derives the
        ' parent record card and container from it.
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            ' Only attached instances join the collection's vmList, and only they propagate
            ' Modified to the collection in the setters.
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        Me.SelectedTabIndex = 0
        ' Item type description used for this record type.
        ItemTypeDsc = "VisionAssignments"

        ' Menu and toolbar are built only at run time, not in the designer.
        If Not Bootstrapper.isDesignMode Then

            DefineMenuToolBar()

        End If


        ' The child collection receives the resolved parent record card and container, which are
        ' Nothing when no parent collection was passed.
        VisionAssignmentItemViewModelCollection = New VisionAssignmentItemViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, Me, True)
        ' Changes to the child list are routed to LinkedTable_CollectionChanged so edits to items
        ' can be reflected on this record.
        AddHandler VisionAssignmentItemViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
    End Sub


    Protected Overrides Sub LoadLinkedTables()
        ' The child collection is created during construction, so the guard only matters if it is
        ' later cleared; it is filled from the item model's child models.
        If VisionAssignmentItemViewModelCollection IsNot Nothing Then

            VisionAssignmentItemViewModelCollection.LoadDependantList(ItemModel.VisionAssignmentItemModels)
        End If

    End Sub

    Public Function AddVisionAssignmentItem() As VisionAssignmentItemViewModel
        ' The new child model is created through ItemModel first, then wrapped and added to the
        ' child view-model collection, keeping model and view model lists in step.
        Dim vmItem As VisionAssignmentItemModel = ItemModel.AddVisionAssignmentItem()
        Dim addvm As VisionAssignmentItemViewModel = VisionAssignmentItemViewModelCollection.Add(vmItem)
        ' Only this view model's Modified flag is set here; the parent collection flag and
        ' PropertyModified are not touched.
        Modified = True
        Return addvm
    End Function


    Protected Overrides Sub InitLookupViewModel()
        ' A fresh lookup view model with an empty lookup model becomes LKViewModel, which the
        ' LKVisionAssignmentViewModel property casts back to this type.
        Dim vm As New LKVisionAssignmentViewModel

        vm.LKVisionAssignmentModel = New LKVisionAssignmentModel
        LKViewModel = vm
    End Sub

    Public Property VisionPeriodLK() As List(Of LKVisionPeriodViewModel)
        Get
            ' The parent collection's list is shared by all its items. The local field is read
            ' only when there is no parent collection.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.VisionPeriodLK
            Else
                Return m_VisionPeriodLK
            End If
        End Get
        Set(ByVal value As List(Of LKVisionPeriodViewModel))
            ' The setter writes only the local field, so while a parent collection exists the
            ' getter keeps returning the collection's list instead.
            If ChangePropertyValue(m_VisionPeriodLK, value) Then
                RaisePropertyChanged("VisionPeriod")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableVisionPeriodLK() As List(Of LKVisionPeriodViewModel)
        Get
            ' A list from GetAvailableLK takes precedence and is returned as a new List. Otherwise
            ' archived entries are filtered out: three periods with one archived give two. Nothing
            ' is returned when no source list exists.
            Dim availablelist = GetAvailableLK(Of LKVisionPeriodViewModel)()
            If availablelist IsNot Nothing Then
                Return availablelist.ToList
            End If
            If VisionPeriodLK IsNot Nothing Then
                Return VisionPeriodLK.Where(Function(x) x.Archive = False).ToList
            End If
            Return Nothing
        End Get
    End Property


    Public Property VisionWorkflowLK() As List(Of LKVisionWorkflowViewModel)
        Get
            ' Shared from the parent collection when present, otherwise the local field.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.VisionWorkflowLK
            Else
                Return m_VisionWorkflowLK
            End If
        End Get
        Set(ByVal value As List(Of LKVisionWorkflowViewModel))
            ' Stored locally only; the getter ignores this value while a parent collection is set.
            If ChangePropertyValue(m_VisionWorkflowLK, value) Then
                RaisePropertyChanged("VisionWorkflow")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableVisionWorkflowLK() As List(Of LKVisionWorkflowViewModel)
        Get
            ' Same precedence as AvailableVisionPeriodLK: GetAvailableLK result, then non-archived
            ' workflows, then Nothing.
            Dim availablelist = GetAvailableLK(Of LKVisionWorkflowViewModel)()
            If availablelist IsNot Nothing Then
                Return availablelist.ToList
            End If
            If VisionWorkflowLK IsNot Nothing Then
                Return VisionWorkflowLK.Where(Function(x) x.Archive = False).ToList
            End If
            Return Nothing
        End Get
    End Property


    Public Property TeacherLK() As List(Of LKTeacherViewModel)
        Get
            ' Teacher lookups come from the parent collection when present; AvailableTeacherLK,
            ' used by Moderator_IsChecked, is not defined in this part of the class.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.TeacherLK
            Else
                Return m_TeacherLK
            End If
        End Get
        Set(ByVal value As List(Of LKTeacherViewModel))
            ' Only the local field changes; with a parent collection the getter still returns the
            ' collection's teachers.
            If ChangePropertyValue(m_TeacherLK, value) Then
                RaisePropertyChanged("Teacher")
            End If
        End Set
    End Property


End Class
