' Binds one teacher-activity record to the UI. Each editable field (Activity, TeacherActivity,
' TeacherID, ToAssessment) reads from the loaded item model, falls back to the lookup row when no
' model is loaded, and on write pushes the change into the model, the item's and parent
' collection's modified flags, and PropertyModified. Label, visibility and tooltip companions let
' user hooks override text and visibility before falling back to language strings and view-mode
' rules. Read-only Activity_* and ToAssessment_* properties expose columns of the selected lookup
' rows. GetItemAsync loads lookups only for items without a parent collection, and SaveDataAsync
' wraps the proxy update in user hooks before calling the proxy's sync update or delete.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeacherActivityViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Collection of lookup values for the foreign key Activity
    ''' </summary>
    Private m_ActivityLK As List(Of LKActivityViewModel)

    ''' <summary>
    '''  Lookup values for the foreign key ActivityModel[Activity]
    ''' </summary>
    Private m_Activity_ActivityLK As LKActivityViewModel

    ''' <summary>
    ''' Object reference to the collection parent of this item
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection() As TeacherActivityViewModelCollection
        Get
            ' Narrows the base class's ParentListCollection to the concrete collection type; it is
            ' Nothing when the item was created without a parent, and RootViewModel, ActivityLK
            ' and AssessmentLK test for that case before using it.
            Return DirectCast(ParentListCollection, TeacherActivityViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Object reference to the item model
    ''' </summary>
    ''' <remarks>This is a shared object reference to the item held by the owning collection. It is NOTHING if the item has not yet been loaded</remarks>
     Public Shadows Property ItemModel() As TeacherActivityModel
        Get
            ' ItemModelBase is the single storage slot and this typed view casts it with
            ' DirectCast, so a model of another type stored through the base class would make this
            ' getter throw an InvalidCastException.
            Return DirectCast(ItemModelBase, TeacherActivityModel)
        End Get
        Set(value As TeacherActivityModel)
            ' Assigning goes straight to ItemModelBase, whose Nothing or non-Nothing state every
            ' field getter and setter below uses to choose between model and lookup-row values.
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the activity for this item.
    ''' </summary>
    <VSEditor("tblTeacherActivity", "Activity")>
    Public Property Activity As System.Guid
        Get
            ' In the designer no model or server exists, so a fixed placeholder Guid is returned
            ' before any model access.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Value sources in priority order: the loaded item model, then the lookup row held by
            ' LKTeacherActivityViewModel while no model is loaded, and finally Nothing, which VB
            ' converts to the Guid type's default value.
            If ItemModel Is Nothing = False Then
                Return ItemModel.Activity
            End If

            If LKTeacherActivityViewModel Is Nothing = False Then
                Return LKTeacherActivityViewModel.GetValue(Of System.Guid)("Activity")
            End If

            Return Nothing


        End Get
        Set(value As System.Guid)

            If ItemModel Is Nothing = True Then
                'Do not allow value change. Not correct mode
                Return
            End If

            ' The old value is captured before ChangePropertyValue applies the new one, because
            ' PropertyModified receives it after the change is already in place.
            Dim sOldValue As System.Guid = ItemModel.Activity
            ' Notifications are raised only when ChangePropertyValue reports an actual change;
            ' bindings on Activity_ActivityLK are refreshed together with the key so the shown
            ' lookup row follows it.
            If ChangePropertyValue(ItemModel.Activity, value, "Activity") = True Then
                RaisePropertyChanged("Activity")
                RaisePropertyChanged("Activity_ActivityLK")
            End If

            ' Everything from here runs even when the value was unchanged: the model is marked
            ' modified, the parent collection is flagged only while this item is attached, and
            ' PropertyModified is still called, so assigning the same Guid again still counts as
            ' an edit.
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' The PropertyModified override below also raises Activity_ActivityDsc for this
            ' property name.
            PropertyModified(Of System.Guid)("Activity", sOldValue)
        End Set
    End Property

    ''' <summary>
    ''' Label for the Activity property
    ''' </summary>
    Public ReadOnly Property Activity_Label As String
        Get
            Dim Label As String = ""
            ' A user hook gets the first chance to supply the caption; when UserGetLabelDsc
            ' returns True the Label variable as it stands after the call is returned, otherwise
            ' the language table is asked for key Activity with the English text as fallback.
            If UserGetLabelDsc("Activity", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("Activity", "Activity")
        End Get
    End Property


    ''' <summary>
    ''' Visibility flag for the Activity property
    ''' </summary>
    Public ReadOnly Property Activity_Visible As Boolean
        Get
            ' The user hook decides first: Hide gives False and Show gives True. Notspecified
            ' falls through to a view-mode check, and any other enum value hides the field. For
            ' Activity both view-mode branches return True, so without a hook the field is visible
            ' in every mode.
            Select Case UserCodeCheckVisibility("Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the Activity property
    ''' </summary>
    Public ReadOnly Property Activity_ToolTip As String
        Get
            ' A user-defined tooltip wins; only when it compares equal to an empty string, which
            ' in VB also matches Nothing, is the localized key Activity_ToolTip used.
            Dim ToolTip As String = UserDefinedToolTip("Activity")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("Activity_ToolTip", "Enter Activity")
            End If
            Return ToolTip
        End Get
    End Property


    ''' <summary>
    ''' Gets/Sets the unique identifier for this item.
    ''' </summary>
    <VSEditor("tblTeacherActivity", "TeacherActivity")>
    Public Property TeacherActivity As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing = False Then
                Return ItemModel.TeacherActivity
            End If

            ' The primary key falls back to the lookup row's ID column rather than a column named
            ' TeacherActivity; EnsureItemLoadedAsync relies on this to know which record to fetch
            ' before any model exists.
            If LKTeacherActivityViewModel Is Nothing = False Then
                Return LKTeacherActivityViewModel.GetValue(Of System.Guid)("ID")
            End If

            Return Nothing


        End Get
        Set(value As System.Guid)

            If ItemModel Is Nothing = True Then
                'Do not allow value change. Not correct mode
                Return
            End If

            Dim sOldValue As System.Guid = ItemModel.TeacherActivity
            ' Only TeacherActivity itself is notified, since this key has no lookup-row companion
            ' binding, unlike Activity and TeacherID.
            If ChangePropertyValue(ItemModel.TeacherActivity, value, "TeacherActivity") = True Then
                RaisePropertyChanged("TeacherActivity")
            End If

            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' The PropertyModified override has no case for this name, so only the base behaviour
            ' runs.
            PropertyModified(Of System.Guid)("TeacherActivity", sOldValue)
        End Set
    End Property

    ''' <summary>
    ''' Label for the TeacherActivity property
    ''' </summary>
    Public ReadOnly Property TeacherActivity_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("TeacherActivity", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("TeacherActivity", "Teacher Activity")
        End Get
    End Property


    ''' <summary>
    ''' Visibility flag for the TeacherActivity property
    ''' </summary>
    Public ReadOnly Property TeacherActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the TeacherActivity property
    ''' </summary>
    Public ReadOnly Property TeacherActivity_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TeacherActivity")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("TeacherActivity_ToolTip", "Enter Teacher Activity")
            End If
            Return ToolTip
        End Get
    End Property


    ''' <summary>
    ''' Gets/Sets the teacher for this item.
    ''' </summary>
    <VSEditor("tblTeacherActivity", "TeacherID")>
    Public Property TeacherID As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing = False Then
                Return ItemModel.TeacherID
            End If

            If LKTeacherActivityViewModel Is Nothing = False Then
                Return LKTeacherActivityViewModel.GetValue(Of System.Guid)("TeacherID")
            End If

            Return Nothing


        End Get
        Set(value As System.Guid)

            If ItemModel Is Nothing = True Then
                'Do not allow value change. Not correct mode
                Return
            End If

            Dim sOldValue As System.Guid = ItemModel.TeacherID
            If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") = True Then
                RaisePropertyChanged("TeacherID")
                ' Bindings on TeacherID_TeacherIDLK are refreshed together with the key so a
                ' teacher picker shows the row for the new value.
                RaisePropertyChanged("TeacherID_TeacherIDLK")
            End If

            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Guid)("TeacherID", sOldValue)
        End Set
    End Property

    ''' <summary>
    ''' Label for the TeacherID property
    ''' </summary>
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("TeacherID", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
        End Get
    End Property


    ''' <summary>
    ''' Visibility flag for the TeacherID property
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the TeacherID property
    ''' </summary>
    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TeacherID")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            End If
            Return ToolTip
        End Get
    End Property


    ''' <summary>
    ''' Gets/Sets the assessment linked to this item.
    ''' </summary>
    <VSEditor("tblTeacherActivity", "ToAssessment")>
    Public Property ToAssessment As System.Nullable(Of System.Guid)
        Get
            ' The design-time placeholder is returned as a value, so ToAssessment has a value in
            ' the designer and ToAssessment_IsChecked reads as checked there.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing = False Then
                'Check Null
                If ItemModel.ToAssessment.HasValue = True Then
                    ' Null stays null: a model with no assessment link yields Nothing, so
                    ' ToAssessment_IsChecked reads False and ToAssessment_Visible hides the field
                    ' in edit view.
                    Return ItemModel.ToAssessment
                End If
                Return Nothing
            End If

            If LKTeacherActivityViewModel Is Nothing = False Then
                ' Read as Nullable(Of Guid) so the lookup-row fallback can also report a record
                ' with no assessment link.
                Return LKTeacherActivityViewModel.GetValue(Of System.Nullable(Of System.Guid))("ToAssessment")
            End If

            Return Nothing


        End Get
        Set(value As System.Nullable(Of System.Guid))

            If ItemModel Is Nothing = True Then
                'Do not allow value change. Not correct mode
                Return
            End If

            Dim sOldValue As System.Nullable(Of System.Guid) = ItemModel.ToAssessment
            ' Three bindings depend on this value: the key itself, ToAssessment_Visible, which
            ' hides the field in edit view when the link is empty, and the lookup-row binding
            ' ToAssessment_ToAssessmentLK.
            If ChangePropertyValue(ItemModel.ToAssessment, value, "ToAssessment") = True Then
                RaisePropertyChanged("ToAssessment")
                RaisePropertyChanged("ToAssessment_Visible")
                RaisePropertyChanged("ToAssessment_ToAssessmentLK")
            End If

            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' PropertyModified with this name also raises ToAssessment_DisplayName.
            PropertyModified(Of System.Nullable(Of System.Guid))("ToAssessment", sOldValue)
        End Set
    End Property

    ''' <summary>
    ''' Label for the ToAssessment property
    ''' </summary>
    Public ReadOnly Property ToAssessment_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ToAssessment", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("ToAssessment", "To Assessment")
        End Get
    End Property


    ''' <summary>
    ''' Presents the optional ToAssessment link as a checkbox: it reads as checked exactly when
    ''' ToAssessment has a value, and writing it either clears the link or picks a default
    ''' assessment.
    ''' </summary>
    Public Property ToAssessment_IsChecked As Boolean
        Get
            Return ToAssessment.HasValue
        End Get
        Set(value As Boolean)
            ' The previous checkbox state is derived from ToAssessment because the checkbox has no
            ' storage of its own.
            Dim PropertyValue As Boolean = ToAssessment.HasValue
            ' Unchecking clears the link through the ToAssessment setter, so the model, the
            ' modified flags and the ToAssessment notifications are all handled there.
            If value = False Then
                ToAssessment = Nothing
            Else
                ' Checking needs at least one assessment to pick. With none, a message is shown
                ' and ToAssessment stays empty; with some, the first entry of
                ' AvailableAssessmentLK becomes the selected lookup row, for example the only
                ' assessment when the filtered list holds one entry.
                If AvailableAssessmentLK.Count = 0 Then
                    DisplayMessage("Select " & ToAssessment_Label, "No 'Assessments' found. Please close this form and define at least one 'Assessment' in order to select this option")
                Else
                    ToAssessment_AssessmentLK = AvailableAssessmentLK(0)
                    RaisePropertyChanged("ToAssessment_AssessmentLK")
                End If

            End If
            ' These notifications are raised on every path, including the one where no assessment
            ' could be chosen; the getter then re-reads ToAssessment.HasValue, so a bound checkbox
            ' ticked while the list was empty flips back to unchecked.
            RaisePropertyChanged("ToAssessment_IsChecked")
            RaisePropertyChanged("ToAssessment_Visible")
            ' The old checkbox state is reported under the name ToAssessment_IsChecked, which has
            ' no case in the PropertyModified override.
            PropertyModified(Of Boolean)("ToAssessment_IsChecked", PropertyValue)
        End Set
    End Property
    ''' <summary>
    ''' Visibility flag for the ToAssessment property
    ''' </summary>
    Public ReadOnly Property ToAssessment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToAssessment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            ' Unlike the other key fields, the assessment link is hidden in edit
                            ' view while it is empty, so the checkbox controls whether the field
                            ' appears; for example unchecking clears ToAssessment and this returns
                            ' False in EditView, but True in any other view mode.
                            If ToAssessment.HasValue = False Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the ToAssessment property
    ''' </summary>
    Public ReadOnly Property ToAssessment_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ToAssessment")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("ToAssessment_ToolTip", "Enter To Assessment")
            End If
            Return ToolTip
        End Get
    End Property


    ''' <summary>
    ''' Gets the lookup view model associated with this item
    ''' </summary>
    Public Shadows ReadOnly Property LKTeacherActivityViewModel() As LKTeacherActivityViewModel
        Get
            ' LKViewModel is assigned by the constructor argument and by InitLookupViewModel; this
            ' cast gives the field getters typed access to the lookup row.
            Return DirectCast(LKViewModel, LKTeacherActivityViewModel)
        End Get
    End Property


    ''' <summary>
    ''' Gets a reference to the lowest updateable view model.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' A detached item has no root to report; otherwise the question is passed up, so every
            ' item of a collection reports the collection's root.
            If ParentCollection Is Nothing = True Then
                Return Nothing
            End If
            Return ParentCollection.RootViewModel()
        End Get
    End Property

    ''' <summary>
    ''' Creates an instance of the view model object.
    ''' </summary>
    ''' <param name="ParentCollection">The parent collection for this view model.</param>
    ''' <param name="Attach">Determines whether or not to attach the newly created item to the collection immediately.</param>
    ''' <param name="ItemModel">Optional. This will be the underling model for the view model.</param>
    Public Sub New(ParentCollection As TeacherActivityViewModelCollection,
                       Attach As Boolean,
                       ItemModel As IBaseModel,
                       Optional LKViewModel As ILKBaseViewModel = Nothing,
                       Optional ComplexViewModel As Boolean = False)

        ' The parent collection is stored first because ParentViewModel is derived from it rather
        ' than passed in.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = If(ParentCollection Is Nothing = True, Nothing, ParentCollection.ParentViewModel)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching adds the item to the collection's VmList at once; the Attached flag also
        ' decides whether the property setters mark the parent collection as modified.
        If Attach = True Then
            ParentCollection.VmList.Add(Me)
        End If

        ' The type description and all fields above are set before InitialiseViewModel runs.
        ItemTypeDsc = "TeacherActivitys"

        InitialiseViewModel()

    End Sub


    ''' <summary>
    ''' Override to create lookup view model object
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' A new lookup view model wrapping a newly constructed LKTeacherActivityModel is
        ' installed, so LKTeacherActivityViewModel is no longer Nothing and the getters' lookup
        ' fallback reads from that model.
        Dim LookupViewModel As New LKTeacherActivityViewModel
        LookupViewModel.LKTeacherActivityModel = New LKTeacherActivityModel
        LKViewModel = LookupViewModel
    End Sub

    ''' <summary>
    ''' Lookup lists are shared: an item inside a collection reads the collection's ActivityLK,
    ''' while a standalone item uses its own field, which is the one LoadLookupsAsync fills because
    ''' GetItemAsync loads lookups only when there is no parent collection.
    ''' </summary>
    Public Property ActivityLK As List(Of LKActivityViewModel)
        Get
            If ParentCollection Is Nothing = False Then
                Return ParentCollection.ActivityLK
            End If
            Return m_ActivityLK

        End Get
        Set(value As List(Of LKActivityViewModel))
            ' The setter always writes the item's own field; while a parent collection exists the
            ' getter keeps returning the parent's list instead. A reported change raises a
            ' notification for Activity.
            If ChangePropertyValue(m_ActivityLK,
                                   value,
                                   "") = True Then
                RaisePropertyChanged("Activity")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
        Get
            ' GetAvailableLK gets the first say and a non-Nothing result is copied into a new
            ' list. Otherwise ActivityLK is filtered under the key Activity, and with no list at
            ' all the result is Nothing, which callers must allow for.
            Dim AvailableLK = GetAvailableLK(Of LKActivityViewModel)()
            If AvailableLK Is Nothing = False Then
                Return AvailableLK.ToList
            End If
            If ActivityLK Is Nothing = False Then
                Return FilterLookup(Of LKActivityViewModel)("Activity", ActivityLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Collection of lookup values for the foreign key To_Assessment
    ''' </summary>
    Private m_AssessmentLK As List(Of LKAssessmentViewModel)

    ''' <summary>
    '''  Lookup values for the foreign key TeacherActivityModel[ToAssessment]
    ''' </summary>
    Private m_ToAssessment_AssessmentLK As LKAssessmentViewModel

    ''' <summary>
    ''' Gets/Sets the collection of lookup values for ToAssessment
    ''' </summary>
    Public Property AssessmentLK As List(Of LKAssessmentViewModel)
        Get
            ' Same sharing rule as ActivityLK: the parent collection's list wins whenever this
            ' item has one.
            If ParentCollection Is Nothing = False Then
                Return ParentCollection.AssessmentLK
            End If
            Return m_AssessmentLK

        End Get
        Set(value As List(Of LKAssessmentViewModel))
            If ChangePropertyValue(m_AssessmentLK,
                                   value,
                                   "") = True Then
                RaisePropertyChanged("Assessment")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Built like AvailableActivityLK with the filter key Assessment; ToAssessment_IsChecked takes
    ''' its first entry as the default choice.
    ''' </summary>
    Public ReadOnly Property AvailableAssessmentLK As List(Of LKAssessmentViewModel)
        Get
            Dim AvailableLK = GetAvailableLK(Of LKAssessmentViewModel)()
            If AvailableLK Is Nothing = False Then
                Return AvailableLK.ToList
            End If
            If AssessmentLK Is Nothing = False Then
                Return FilterLookup(Of LKAssessmentViewModel)("Assessment", AssessmentLK)
            End If
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Gets the value for the Activity lookup ActivityDsc
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property Activity_ActivityDsc() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ActivityDsc Value)"
            End If

            ' The null-conditional yields Nothing when no activity lookup row is selected, instead
            ' of throwing.
            Return Activity_ActivityLK?.ActivityDsc

        End Get
    End Property

    ''' <summary>
    ''' Property Label for Activity_ActivityDsc
    ''' </summary>
    Public ReadOnly Property Activity_ActivityDsc_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Activity_ActivityDsc", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
        End Get
    End Property

    ''' <summary>
    ''' Property Visibility for Activity_ActivityDsc
    ''' </summary>
    Public ReadOnly Property Activity_ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            ' Visibility here depends on the looked-up text: in edit view an
                            ' activity without a description, or no selected row at all, hides the
                            ' field, since comparing with an empty string also matches Nothing in
                            ' VB.
                            If Activity_ActivityDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the Activity lookup ActivityGroup
    ''' </summary>
    <VSEditor("tblActivity", "ActivityGroup")>
    Public ReadOnly Property Activity_ActivityGroup() As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Activity_ActivityLK?.ActivityGroup

        End Get
    End Property

    ''' <summary>
    ''' Property Label for Activity_ActivityGroup
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroup_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Activity_ActivityGroup", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
        End Get
    End Property

    ''' <summary>
    ''' Property Visibility for Activity_ActivityGroup
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_ActivityGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the Activity lookup ResourceGroup
    ''' </summary>
    <VSEditor("tblActivity", "ResourceGroup")>
    Public ReadOnly Property Activity_ResourceGroup() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Activity_ActivityLK?.ResourceGroup

        End Get
    End Property

    ''' <summary>
    ''' Property Label for Activity_ResourceGroup
    ''' </summary>
    Public ReadOnly Property Activity_ResourceGroup_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Activity_ResourceGroup", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
        End Get
    End Property

    ''' <summary>
    ''' Property Visibility for Activity_ResourceGroup
    ''' </summary>
    Public ReadOnly Property Activity_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            ' Hidden in edit view when the selected activity has no resource
                            ' group, for example an activity whose ResourceGroup is null; other
                            ' view modes still show it.
                            If Activity_ResourceGroup.HasValue = False Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the Activity lookup RequiresSubjects
    ''' </summary>
    <VSEditor("tblActivity", "RequiresSubjects")>
    Public ReadOnly Property Activity_RequiresSubjects() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Return Activity_ActivityLK?.RequiresSubjects

        End Get
    End Property

    ''' <summary>
    ''' Property Label for Activity_RequiresSubjects
    ''' </summary>
    Public ReadOnly Property Activity_RequiresSubjects_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Activity_RequiresSubjects", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("RequiresSubjects", "Requires Subjects")
        End Get
    End Property

    ''' <summary>
    ''' Property Visibility for Activity_RequiresSubjects
    ''' </summary>
    Public ReadOnly Property Activity_RequiresSubjects_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_RequiresSubjects")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the Activity lookup ReportDiscipline
    ''' </summary>
    <VSEditor("tblActivity", "ReportDiscipline")>
    Public ReadOnly Property Activity_ReportDiscipline() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Activity_ActivityLK?.ReportDiscipline

        End Get
    End Property

    ''' <summary>
    ''' Property Label for Activity_ReportDiscipline
    ''' </summary>
    Public ReadOnly Property Activity_ReportDiscipline_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Activity_ReportDiscipline", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
        End Get
    End Property

    ''' <summary>
    ''' Property Visibility for Activity_ReportDiscipline
    ''' </summary>
    Public ReadOnly Property Activity_ReportDiscipline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            ' Same rule as the resource group: a null discipline hides the field
                            ' in edit view only.
                            If Activity_ReportDiscipline.HasValue = False Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Property Label for Activity_Archive
    ''' </summary>
    Public ReadOnly Property Activity_Archive_Label As String
        Get
            ' Activity_Archive and ToAssessment_Archive share the language key Archive, so one
            ' translation serves both; only the name passed to UserGetLabelDsc differs.
            Dim Label As String = ""
            If UserGetLabelDsc("Activity_Archive", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Property Visibility for Activity_Archive
    ''' </summary>
    Public ReadOnly Property Activity_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the Activity lookup ActivityGroupDsc
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public ReadOnly Property Activity_ActivityGroupDsc() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ActivityGroupDsc Value)"
            End If

            Return Activity_ActivityLK?.ActivityGroupDsc

        End Get
    End Property

    ''' <summary>
    ''' Property Label for Activity_ActivityGroupDsc
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroupDsc_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Activity_ActivityGroupDsc", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
        End Get
    End Property

    ''' <summary>
    ''' Property Visibility for Activity_ActivityGroupDsc
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            If Activity_ActivityGroupDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the Activity lookup TeacherActivityTypeDsc
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityTypeDsc", MaxLength:=100)>
    Public ReadOnly Property Activity_TeacherActivityTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(TeacherActivityTypeDsc Value)"
            End If

            Return Activity_ActivityLK?.TeacherActivityTypeDsc

        End Get
    End Property

    ''' <summary>
    ''' Property Label for Activity_TeacherActivityTypeDsc
    ''' </summary>
    Public ReadOnly Property Activity_TeacherActivityTypeDsc_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Activity_TeacherActivityTypeDsc", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc", "Teacher Activity Type")
        End Get
    End Property

    ''' <summary>
    ''' Property Visibility for Activity_TeacherActivityTypeDsc
    ''' </summary>
    Public ReadOnly Property Activity_TeacherActivityTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_TeacherActivityTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            If Activity_TeacherActivityTypeDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the Activity lookup TeacherActivityCategory
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityCategory")>
    Public ReadOnly Property Activity_TeacherActivityCategory() As Integer
        Get
            ' The design-time placeholder 1 is non-zero, so the edit-view zero check in
            ' Activity_TeacherActivityCategory_Visible does not hide the field in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Return Activity_ActivityLK?.TeacherActivityCategory

        End Get
    End Property

    ''' <summary>
    ''' Property Label for Activity_TeacherActivityCategory
    ''' </summary>
    Public ReadOnly Property Activity_TeacherActivityCategory_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Activity_TeacherActivityCategory", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("TeacherActivityCategory", "Teacher Activity Category")
        End Get
    End Property

    ''' <summary>
    ''' Property Visibility for Activity_TeacherActivityCategory
    ''' </summary>
    Public ReadOnly Property Activity_TeacherActivityCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_TeacherActivityCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            ' Zero counts as no category: an activity with TeacherActivityCategory
                            ' 0 hides this field in edit view, while 3 would show it.
                            If Activity_TeacherActivityCategory = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the ToAssessment lookup AssessmentCode
    ''' </summary>
    <VSEditor("tblAssessment", "AssessmentCode", MaxLength:=10)>
    Public ReadOnly Property ToAssessment_AssessmentCode() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AssessmentCode Value)"
            End If

            ' Reads from the row selected for the assessment link; with no link selected the code
            ' is Nothing, which the visibility check treats like an empty string.
            Return ToAssessment_AssessmentLK?.AssessmentCode

        End Get
    End Property

    ''' <summary>
    ''' Property Label for ToAssessment_AssessmentCode
    ''' </summary>
    Public ReadOnly Property ToAssessment_AssessmentCode_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ToAssessment_AssessmentCode", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("AssessmentCode", "Assessment Code")
        End Get
    End Property

    ''' <summary>
    ''' Property Visibility for ToAssessment_AssessmentCode
    ''' </summary>
    Public ReadOnly Property ToAssessment_AssessmentCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToAssessment_AssessmentCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            ' An assessment without a code, or no selected assessment, hides this
                            ' field in edit view.
                            If ToAssessment_AssessmentCode = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the ToAssessment lookup Position
    ''' </summary>
    <VSEditor("tblAssessment", "Position")>
    Public ReadOnly Property ToAssessment_Position() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Return ToAssessment_AssessmentLK?.Position

        End Get
    End Property

    ''' <summary>
    ''' Property Label for ToAssessment_Position
    ''' </summary>
    Public ReadOnly Property ToAssessment_Position_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ToAssessment_Position", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("Position", "Position")
        End Get
    End Property

    ''' <summary>
    ''' Property Visibility for ToAssessment_Position
    ''' </summary>
    Public ReadOnly Property ToAssessment_Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToAssessment_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            ' As with the category, a position of 0 hides the field in edit view,
                            ' and so does a missing assessment row if it yields 0.
                            If ToAssessment_Position = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the ToAssessment lookup AssessmentValue
    ''' </summary>
    <VSEditor("tblAssessment", "AssessmentValue")>
    Public ReadOnly Property ToAssessment_AssessmentValue() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Return ToAssessment_AssessmentLK?.AssessmentValue

        End Get
    End Property

    ''' <summary>
    ''' Property Label for ToAssessment_AssessmentValue
    ''' </summary>
    Public ReadOnly Property ToAssessment_AssessmentValue_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ToAssessment_AssessmentValue", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("AssessmentValue", "Assessment Value")
        End Get
    End Property

    ''' <summary>
    ''' Property Visibility for ToAssessment_AssessmentValue
    ''' </summary>
    Public ReadOnly Property ToAssessment_AssessmentValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToAssessment_AssessmentValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            If ToAssessment_AssessmentValue = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the ToAssessment lookup NQEQUIV
    ''' </summary>
    <VSEditor("tblAssessment", "NQEQUIV")>
    Public ReadOnly Property ToAssessment_NQEQUIV() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Return ToAssessment_AssessmentLK?.NQEQUIV

        End Get
    End Property

    ''' <summary>
    ''' Property Label for ToAssessment_NQEQUIV
    ''' </summary>
    Public ReadOnly Property ToAssessment_NQEQUIV_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ToAssessment_NQEQUIV", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("NQEQUIV", "NQEQUIV")
        End Get
    End Property

    ''' <summary>
    ''' Property Visibility for ToAssessment_NQEQUIV
    ''' </summary>
    Public ReadOnly Property ToAssessment_NQEQUIV_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToAssessment_NQEQUIV")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            ' An NQEQUIV of 0 hides the field in edit view, following the same
                            ' rule as Position and AssessmentValue.
                            If ToAssessment_NQEQUIV = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Property Label for ToAssessment_Archive
    ''' </summary>
    Public ReadOnly Property ToAssessment_Archive_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ToAssessment_Archive", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Property Visibility for ToAssessment_Archive
    ''' </summary>
    Public ReadOnly Property ToAssessment_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToAssessment_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Overrides PropertyModified to perform actions after a property has been set
    ''' </summary>
    ''' <param name="PropertyName">The name of the property.</param>
    ''' <param name="OldValue">The old value of the property.</param>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' The base behaviour runs first; then the property name picks dependent notifications:
        ' Activity refreshes its description and ToAssessment its display name. Any other name,
        ' including TeacherID and ToAssessment_IsChecked, adds nothing.
        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case "Activity"
                RaisePropertyChanged("Activity_ActivityDsc")
                Return
            Case "ToAssessment"
                RaisePropertyChanged("ToAssessment_DisplayName")
                Return
        End Select
    End Sub


    ''' <summary>
    ''' Called to load the item from the server
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        ' An already loaded model short-circuits with an empty reply and no server call.
        If ItemModel Is Nothing = False Then
            Return New ServerReplyContext
        End If

        ' Without a model, the ID comes from TeacherActivity, which at this point reads the lookup
        ' row's ID column.
        Return Await GetItemAsync()

    End Function

    ''' <summary>
    '''  Loads the item for the current ID
    ''' </summary>
    ''' <param name="IncludeDependantsMask">An integer value; a bitwise mask indicating those dependancies to be include when reading the item</param>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)


        ' Reloads by the current primary key; with a model loaded this is the model's own
        ' TeacherActivity.
        Return Await GetItemAsync(TeacherActivity, IncludeDependantsMask)

    End Function

    ''' <summary>
    '''  Loads the item for the specified ID
    ''' </summary>
    ''' <param name="ID">The unique ID for the item.</param>
    ''' <param name="IncludeDependantsMask">An integer value; a bitwise mask indicating those dependancies to be include when reading the item</param>
    Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored on the view model before the load starts; this method itself passes
        ' only the ID to the proxy.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' UpdateRequiredAsync gates the whole load; when it returns False nothing is fetched, the
        ' current model stays in place and an empty reply is returned.
        If Await UpdateRequiredAsync() = True Then
            ' Only standalone items load lookups here; items in a collection read the collection's
            ' lists through ActivityLK and AssessmentLK.
            If ParentCollection Is Nothing = True Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            BeforeGetItem()
            Dim sReply = Await New TeacherActivityProxy(UseMaster, False).GetTeacherActivityModelAsync(ID)

            If sReply.Success = True Then
                ' A successful call that returns no model is turned into a failure whose error
                ' context names the missing ID, so callers see Success False rather than a Nothing
                ' model.
                If sReply.Model Is Nothing = True Then
                    sReply.ResultInformation = ""
                    sReply.Success = False
                    sReply.ErrorContext = New ErrorContext(String.Format("TeacherActivity with ID {0} not found", ID), String.Empty, String.Empty)
                Else
                    ' The model is assigned before linked tables and the after-load hook run, so
                    ' both see the new data; Modified is cleared last so property writes made by
                    ' those steps do not leave the fresh item looking edited.
                    ItemModel = sReply.Model
                    Await LoadLinkedTablesAsync()
                    Await AfterGetItemAsync()
                    Modified = False
                End If
            End If
            ' A proxy failure is passed through unchanged, with the previous model still in place.
            Return sReply.ToServerReplyContext

        Else
            Return New ServerReplyContext
        End If


    End Function


    ''' <summary>
    '''  Loads any one to many or foeign key dependancies.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' No child tables are loaded for this type; an already completed empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    ''' <summary>
    '''  Loads any foreign key dependancies.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' No foreign-key dependants are loaded here, so the call in GetItemAsync completes at once
        ' with an empty reply.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function


    ''' <summary>
    ''' Updates or inserts the item to the database.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' Save order is user pre-update hook, proxy update, user post-update hook. The first
        ' failing step's reply is returned at once, and later steps, including clearing Modified
        ' and the sync call, are skipped.
        Dim sReply = Await BeforeUpdateUserCodeAsync()

        If sReply.Success = False Then
            Return sReply
        End If

        ' One proxy instance serves both the update here and the sync call in UpdateLKDataAsync.
        Dim prx = New TeacherActivityProxy(UseMaster, False)

        sReply = Await prx.UpdateTeacherActivityModelAsync(ItemModel)

        If sReply.Success = False Then
            Return sReply
        End If

        sReply = Await AfterUpdateUserCodeAsync()

        If sReply.Success = False Then
            Return sReply
        End If

        ' Modified is cleared only after all three steps succeed, so a failed save leaves the item
        ' marked as modified for another attempt.
        Modified = False
        Await UpdateLKDataAsync(prx)

        ' The returned reply is the post-update hook's; the sync calls above do not change it.
        Return sReply



    End Function


    Public Async Function UpdateLKDataAsync(TeacherActivityProxy As TeacherActivityProxy) As Task

                ' The sync action follows the model's state: added or modified records are
                ' upserted, deleted ones are removed by ID, and a record that is neither triggers
                ' no call.
                If ItemModel.WasAddedOrModified() = True Then
                    ' A separate model carrying only the four key columns is sent, built from this
                    ' view model's getters rather than passing ItemModel itself.
                    Dim LKItem As New TeacherActivityModel With {
                        .TeacherActivity = Me.TeacherActivity,
                        .TeacherID = TeacherID,
                        .Activity = Me.Activity,
                        .ToAssessment = ToAssessment
                    }
                    Await TeacherActivityProxy.UpdateTeacherActivityToSyncAsync(True, LKItem)
                ElseIf ItemModel.WasDeleted Then
                    Await TeacherActivityProxy.DeleteTeacherActivityToSyncAsync(True, Me.TeacherActivity)
                End If

    End Function

    ''' <summary>
    ''' Runs the query to load the list of available lookup values for a cascaded lookup.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' The flag is set before the first await, so a second call arriving while the lookups are
        ' still loading skips the load instead of starting another.
        If LookupsLoaded = False Then

            LookupsLoaded = True


            ' ConfigureAwait(False) lets the rest of this method, including the property-change
            ' notifications, continue on a thread other than the caller's.
            Dim actsResults = Await (New ActivityProxy(UseMaster, False).ActivityLookupAsync("")).ConfigureAwait(False)

            Dim actsList As New List(Of LKActivityViewModel)
            If actsResults.Success = True Then
                For Each itm In actsResults.ModelList
                    actsList.Add(New LKActivityViewModel() With {.LKActivityModel = itm})
                Next
                ActivityLK = actsList
            Else
                ' On failure the list becomes empty rather than Nothing, so, unless GetAvailableLK
                ' supplies a list, AvailableActivityLK filters this empty list instead of
                ' returning Nothing.
                ActivityLK = New List(Of LKActivityViewModel)
            End If

            ' Notifications follow the list assignment so bindings re-read the available choices
            ' and the display name once the new list is in place.
            RaisePropertyChanged("AvailableActivityLK")
            RaisePropertyChanged("Activity_DisplayName")

            ' The assessment list is loaded the same way, after the activity list, through its own
            ' proxy, and a failure again leaves an empty list.
            Dim TeacheractsResults = Await (New AssessmentProxy(UseMaster, False).AssessmentLookupAsync("")).ConfigureAwait(False)

            Dim TeacheractsList As New List(Of LKAssessmentViewModel)
            If TeacheractsResults.Success = True Then
                For Each itm In TeacheractsResults.ModelList
                    TeacheractsList.Add(New LKAssessmentViewModel() With {.LKAssessmentModel = itm})
                Next
                AssessmentLK = TeacheractsList
            Else
                AssessmentLK = New List(Of LKAssessmentViewModel)
            End If

            RaisePropertyChanged("AvailableAssessmentLK")
            RaisePropertyChanged("ToAssessment_DisplayName")

        End If

        ' The completion hook runs on every call, including calls that skip loading because the
        ' flag was already set.
        Await LoadLookupsCompletedAsync()

        ' Always reports True; GetItemAsync stores this result in LookupsLoaded.
        Return True

    End Function

End Class
