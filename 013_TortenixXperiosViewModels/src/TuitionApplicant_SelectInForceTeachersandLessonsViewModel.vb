' Wraps one row of a tuition-applicant result model as a bindable list item, giving each model
' field a value property plus label, visibility and tooltip companions. Getters read straight from
' ItemModel. Setters write into it through ChangePropertyValue, then flag the model, this item
' and, when attached, the owning collection as modified, and report the old value through
' PropertyModified. Labels, tooltips and visibility first ask user hooks from the base class and
' fall back to built-in text or rules. The constructor wires the item to its parent collection
' before initialising, and a shared design-mode instance gives designers a ready-made item.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class TuitionApplicant_SelectInForceTeachersandLessonsViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Re-exposes the base ParentListCollection under its concrete collection type so members here
    ''' can reach VmList, Modified and the parent view-model links without casting at each use.
    ''' Being Shadows, code holding a base-class reference still sees the base member, not this one.
    ''' </summary>
    Shadows ReadOnly Property ParentCollection As TuitionApplicant_SelectInForceTeachersandLessonsViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view over the base ItemModelBase: reads and writes go to the same stored model, so
    ''' assigning ItemModelBase directly, as the design-mode factory does, is seen here too.
    ''' </summary>
    Shadows Property ItemModel As TuitionApplicant_SelectInForceTeachersandLessonsModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set
            MyBase.ItemModelBase = Value
        End Set
    End Property

#Region " Model Properties "
    <VSEditor("#tmpExtract", "ActivityPlanDsc", MaxLength:=100)> Public Property ActivityPlanDsc As String
        Get
            ' In design mode a fixed placeholder is returned before the model is touched, so
            ' designers show text even when no model exists.
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
            ' A missing model yields Nothing rather than an exception, so bindings made before a
            ' model is assigned stay quiet.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityPlanDsc
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped without any change or modified flag, so this field
            ' can be cleared to an empty string but never back to Nothing through the view model.
            If value Is Nothing Then Exit Property
            Dim PropertyOldValue As String
            If ItemModel Is Nothing Then Exit Property
            ' The old value is read before ChangePropertyValue is called, so PropertyModified
            ' below gets the value from before the change.
            PropertyOldValue = ItemModel.ActivityPlanDsc
            ' The change notification is raised only when ChangePropertyValue reports a change, so
            ' rebinding the same text does not refresh the UI.
            If ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
                RaisePropertyChanged("ActivityPlanDsc")
            End If
            ' These marking steps run whether or not the value actually changed, so reassigning an
            ' identical value still flags the model, this item and, when attached, the collection
            ' as modified.
            ItemModel.MarkAsModified()
            ' Only an item attached to its collection, as chosen in the constructor, pushes the
            ' modified flag up to the collection; a detached item stays local.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ActivityPlanDsc", PropertyOldValue, True)
        End Set
    End Property
    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim LabelValue As String = ""
            ' UserGetLabelDsc gets the chance to fill LabelValue first; only when it returns False
            ' does the language lookup run, with the English text as its default.
            If Not UserGetLabelDsc("ActivityPlanDsc", LabelValue) Then
                LabelValue = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            ' The user hook picks a visibility mode. NoValidation and any unlisted value hide the
            ' field, Visible always shows it, and Table shows it except in Search view mode when
            ' it is empty.
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoValidation
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Table
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' VB compares a Nothing string as equal to "", so in Search mode a field
                        ' with no model (Nothing) or an empty value is hidden alike; for example,
                        ' ActivityPlanDsc = "" with ViewMode = Search gives False, while "Piano"
                        ' gives True.
                        If Me.ActivityPlanDsc = "" Then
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

    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            ' UserDefinedToolTip returning "" means no user tooltip exists, and the generic "Enter
            ' ..." prompt is used instead.
            Dim TT As String = UserDefinedToolTip("ActivityPlanDsc")
            If TT = "" Then TT = "Enter ActivityPlanDsc"
            Return TT
        End Get
    End Property
    <VSEditor("#tmpExtract", "PupilFirstNamer", MaxLength:=30)> Public Property PupilFirstNamer As String
        Get
            ' The placeholder text uses the FirstName wording rather than the property name, and
            ' the same text appears for TeacherFirstName in design mode.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilFirstNamer
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim PropertyOldValue As String
            If ItemModel Is Nothing Then Exit Property
            PropertyOldValue = ItemModel.PupilFirstNamer
            ' The same change-then-mark sequence as ActivityPlanDsc applies; the name passed here
            ' and to PropertyModified must match the property name for bindings to refresh.
            If ChangePropertyValue(ItemModel.PupilFirstNamer, value, "PupilFirstNamer") Then
                RaisePropertyChanged("PupilFirstNamer")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PupilFirstNamer", PropertyOldValue, True)
        End Set
    End Property
    Public ReadOnly Property PupilFirstNamer_Label As String
        Get
            Dim LabelValue As String = ""
            If Not UserGetLabelDsc("PupilFirstNamer", LabelValue) Then
                ' The language key is the property name, so a translation stored under
                ' "PupilFirstNamer" overrides the built-in "Pupil First Namer" text.
                LabelValue = XperiosLanguage.GetLanguageString("PupilFirstNamer", "Pupil First Namer")
            End If
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property PupilFirstNamer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstNamer")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoValidation
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Table
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If Me.PupilFirstNamer = "" Then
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

    Public ReadOnly Property PupilFirstNamer_ToolTip As String
        Get
            ' The tooltip is looked up under the key "FirstName", the same key
            ' TeacherFirstName_ToolTip uses, so one user-defined tooltip for that key appears on
            ' both pupil and teacher first-name fields.
            Dim TT As String = UserDefinedToolTip("FirstName")
            If TT = "" Then TT = "Enter FirstName"
            Return TT
        End Get
    End Property
    <VSEditor("#tmpExtract", "PupilLastName", MaxLength:=30)> Public Property PupilLastName As String
        Get
            ' Design-mode placeholder shares its "(LastName Value)" text with TeacherLastName.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilLastName
        End Get
        Set(value As String)
            ' As with the other string fields, a Nothing value leaves both the model and every
            ' modified flag untouched.
            If value Is Nothing Then Exit Property
            Dim PropertyOldValue As String
            If ItemModel Is Nothing Then Exit Property
            PropertyOldValue = ItemModel.PupilLastName
            If ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName") Then
                RaisePropertyChanged("PupilLastName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PupilLastName", PropertyOldValue, True)
        End Set
    End Property
    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim LabelValue As String = ""
            If Not UserGetLabelDsc("PupilLastName", LabelValue) Then
                LabelValue = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            ' Same Table rule as the other text fields: hidden in Search mode while the last name
            ' is empty, shown in all other view modes.
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoValidation
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Table
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If Me.PupilLastName = "" Then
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

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            ' Looked up under "LastName", which TeacherLastName_ToolTip also uses, so the two
            ' share any user-defined tooltip.
            Dim TT As String = UserDefinedToolTip("LastName")
            If TT = "" Then TT = "Enter LastName"
            Return TT
        End Get
    End Property
    <VSEditor("#tmpExtract", "Status", MaxLength:=1)> Public Property Status As String
        Get
            ' Status holds at most one character per its MaxLength of 1, but the placeholder here
            ' is longer; it only appears in design mode.
            If Bootstrapper.IsDesignMode Then Return "(Status Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Status
        End Get
        Set(value As String)
            ' A Nothing status is ignored; an empty string is accepted and counts as empty for the
            ' Search-mode visibility rule.
            If value Is Nothing Then Exit Property
            Dim PropertyOldValue As String
            If ItemModel Is Nothing Then Exit Property
            PropertyOldValue = ItemModel.Status
            If ChangePropertyValue(ItemModel.Status, value, "Status") Then
                RaisePropertyChanged("Status")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Status", PropertyOldValue, True)
        End Set
    End Property
    Public ReadOnly Property Status_Label As String
        Get
            Dim LabelValue As String = ""
            If Not UserGetLabelDsc("Status", LabelValue) Then
                LabelValue = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoValidation
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Table
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' An empty or Nothing status hides the field in Search mode under Table
                        ' visibility.
                        If Me.Status = "" Then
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

    Public ReadOnly Property Status_ToolTip As String
        Get
            ' Both the tooltip key and the fallback prompt use the property name unchanged.
            Dim TT As String = UserDefinedToolTip("Status")
            If TT = "" Then TT = "Enter Status"
            Return TT
        End Get
    End Property
    ''' <summary>
    ''' Unlike most fields here, the attribute names "tblContact" rather than "#tmpExtract"; the
    ''' property body works the same way regardless.
    ''' </summary>
    <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)> Public Property TeacherFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherFirstName
        End Get
        Set(value As String)
            ' Same Nothing guard as the other string setters, so a teacher first name can be
            ' emptied only by assigning "".
            If value Is Nothing Then Exit Property
            Dim PropertyOldValue As String
            If ItemModel Is Nothing Then Exit Property
            PropertyOldValue = ItemModel.TeacherFirstName
            If ChangePropertyValue(ItemModel.TeacherFirstName, value, "TeacherFirstName") Then
                RaisePropertyChanged("TeacherFirstName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TeacherFirstName", PropertyOldValue, True)
        End Set
    End Property
    Public ReadOnly Property TeacherFirstName_Label As String
        Get
            Dim LabelValue As String = ""
            If Not UserGetLabelDsc("TeacherFirstName", LabelValue) Then
                LabelValue = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoValidation
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Table
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If Me.TeacherFirstName = "" Then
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

    Public ReadOnly Property TeacherFirstName_ToolTip As String
        Get
            ' Shares the "FirstName" tooltip key with PupilFirstNamer_ToolTip.
            Dim TT As String = UserDefinedToolTip("FirstName")
            If TT = "" Then TT = "Enter FirstName"
            Return TT
        End Get
    End Property
    <VSEditor("tblDiary", "TeacherID")> Public Property TeacherID As Guid
        Get
            ' Design mode returns a parsed constant instead of reading the model, matching the
            ' other properties' design-mode short-circuit.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returning Nothing from a Guid property yields the Guid type's default value, not a
            ' null reference, because Guid is a value type.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherID
        End Get
        Set(value As Guid)
            ' A Guid cannot be Nothing, so unlike the string setters there is no null guard and
            ' every assignment reaches the model when one exists.
            Dim PropertyOldValue As Guid
            If ItemModel Is Nothing Then Exit Property
            PropertyOldValue = ItemModel.TeacherID
            If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
                RaisePropertyChanged("TeacherID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TeacherID", PropertyOldValue, True)
        End Set
    End Property
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim LabelValue As String = ""
            If Not UserGetLabelDsc("TeacherID", LabelValue) Then
                LabelValue = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoValidation
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Table
                    ' Under Table visibility the Guid field is shown in every view mode, including
                    ' Search; there is no empty-value test as with the text fields.
                    Dim Mode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            ' The tooltip is read under the key "Owner", not "TeacherID", so a user tooltip for
            ' TeacherID must be registered under "Owner" to appear here.
            Dim TT As String = UserDefinedToolTip("Owner")
            If TT = "" Then TT = "Enter Owner"
            Return TT
        End Get
    End Property
    <VSEditor("tblContact", "TeacherLastName", MaxLength:=30)> Public Property TeacherLastName As String
        Get
            ' Design-mode placeholder shared with PupilLastName.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherLastName
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            Dim PropertyOldValue As String
            If ItemModel Is Nothing Then Exit Property
            PropertyOldValue = ItemModel.TeacherLastName
            ' Same flow as the other setters: the notification only on a real change, the modified
            ' flags every time.
            If ChangePropertyValue(ItemModel.TeacherLastName, value, "TeacherLastName") Then
                RaisePropertyChanged("TeacherLastName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TeacherLastName", PropertyOldValue, True)
        End Set
    End Property
    Public ReadOnly Property TeacherLastName_Label As String
        Get
            Dim LabelValue As String = ""
            If Not UserGetLabelDsc("TeacherLastName", LabelValue) Then
                LabelValue = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoValidation
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Table
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' Hidden in Search mode under Table visibility while the teacher last name
                        ' is empty or Nothing.
                        If Me.TeacherLastName = "" Then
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

    Public ReadOnly Property TeacherLastName_ToolTip As String
        Get
            ' Uses the shared "LastName" tooltip key, the same one PupilLastName_ToolTip reads.
            Dim TT As String = UserDefinedToolTip("LastName")
            If TT = "" Then TT = "Enter LastName"
            Return TT
        End Get
    End Property
    <VSEditor("#tmpExtract", "TuitionApplicant")> Public Property TuitionApplicant As Guid
        Get
            ' Design mode short-circuits with the same parsed constant as TeacherID.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TuitionApplicant
        End Get
        Set(value As Guid)
            ' Guid setter with no Nothing guard; only a missing model stops the write.
            Dim PropertyOldValue As Guid
            If ItemModel Is Nothing Then Exit Property
            PropertyOldValue = ItemModel.TuitionApplicant
            If ChangePropertyValue(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                RaisePropertyChanged("TuitionApplicant")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TuitionApplicant", PropertyOldValue, True)
        End Set
    End Property
    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim LabelValue As String = ""
            If Not UserGetLabelDsc("TuitionApplicant", LabelValue) Then
                LabelValue = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoValidation
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Table
                    ' As with TeacherID, Table visibility shows this Guid field in every view
                    ' mode.
                    Dim Mode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            ' Tooltip key and fallback both use the property name unchanged.
            Dim TT As String = UserDefinedToolTip("TuitionApplicant")
            If TT = "" Then TT = "Enter TuitionApplicant"
            Return TT
        End Get
    End Property
    <VSEditor("#tmpExtract", "VenueName", MaxLength:=100)> Public Property VenueName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VenueName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.VenueName
        End Get
        Set(value As String)
            ' Venue names follow the same string rules: Nothing ignored, "" accepted, at most 100
            ' characters per the attribute.
            If value Is Nothing Then Exit Property
            Dim PropertyOldValue As String
            If ItemModel Is Nothing Then Exit Property
            PropertyOldValue = ItemModel.VenueName
            If ChangePropertyValue(ItemModel.VenueName, value, "VenueName") Then
                RaisePropertyChanged("VenueName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VenueName", PropertyOldValue, True)
        End Set
    End Property
    Public ReadOnly Property VenueName_Label As String
        Get
            Dim LabelValue As String = ""
            If Not UserGetLabelDsc("VenueName", LabelValue) Then
                LabelValue = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            End If
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoValidation
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Table
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' An empty or Nothing venue name hides the field in Search mode under
                        ' Table visibility.
                        If Me.VenueName = "" Then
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

    Public ReadOnly Property VenueName_ToolTip As String
        Get
            ' The fallback prompt is used only when no user tooltip exists under "VenueName".
            Dim TT As String = UserDefinedToolTip("VenueName")
            If TT = "" Then TT = "Enter VenueName"
            Return TT
        End Get
    End Property
#End Region
#Region " ViewModel Collection Objects "
    ''' <summary>
    ''' Backing field for the child collection; it stays Nothing until a caller assigns one, since
    ''' this class never creates it.
    ''' </summary>
    Private m_TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModelCollection As TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModelCollection
    Property TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModelCollection As TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModelCollection
        Get
            Return m_TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModelCollection
        End Get
        Set
            ' ChangePropertyValue receives an empty name here, so the notification with the real
            ' property name is raised explicitly afterwards, and only when the reference actually
            ' changed.
            If ChangePropertyValue(m_TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModelCollection, Value, "") Then
                RaisePropertyChanged("TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Passes through to the parent collection's link and returns Nothing when the item has no
    ''' parent collection, as in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same null-safe pass-through as ParentUpdateableViewModel, for the container view model.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

    Public Sub New(ParentCollection As TuitionApplicant_SelectInForceTeachersandLessonsViewModelCollection, ByVal Attach As Boolean)
        ' In design mode the parent collection and Attached are left unset, so the item is not
        ' added to any VmList and ParentCollection stays Nothing.
        If Bootstrapper.IsDesignMode Then
        Else
            MyBase.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attached must be set before any setter runs, because each setter uses it to decide
            ' whether to flag ParentCollection as modified; attaching also adds this item to the
            ' collection's VmList.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run, so it is
        ' already in place for them; both calls happen in design mode as well.
        ItemTypeDsc = "TuitionApplicant_SelectInForceTeachersandLessonss"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property TuitionApplicant_SelectInForceTeachersandLessonsViewModel_DesignMode As TuitionApplicant_SelectInForceTeachersandLessonsViewModel
        Get
            ' A fresh, throwaway collection is created for each access, so every read of this
            ' property builds a new item; outside design mode that item is added to the new
            ' collection's VmList.
            Dim NewViewModel As New TuitionApplicant_SelectInForceTeachersandLessonsViewModel(New TuitionApplicant_SelectInForceTeachersandLessonsViewModelCollection, True)
            Dim DesignItemModel As New TuitionApplicant_SelectInForceTeachersandLessonsModel
            ' Assigning through ItemModelBase gives the item a model, so the ItemModel Is Nothing
            ' guards in the setters no longer cause writes to be skipped.
            NewViewModel.ItemModelBase = DesignItemModel
            Return NewViewModel
        End Get
    End Property


End Class
