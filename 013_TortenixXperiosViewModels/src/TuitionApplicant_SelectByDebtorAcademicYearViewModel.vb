Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' A list row for one tuition applicant, shown within a bill payer's applicants for an academic
''' year. Each field has a value property backed by ItemModel, plus label, tooltip and visibility
''' properties, and some fields also have a checkbox (IsChecked) and formatted-text companion. Every
''' setter marks the model, the row and, when attached, the parent collection as modified.
''' </summary>
Public Class TuitionApplicant_SelectByDebtorAcademicYearViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Setters use this property only after testing Attached, and ParentUpdateableViewModel and
    ''' ParentContainerViewModel test it for Nothing first, so a row built in design mode never
    ''' dereferences it. Within this class, the constructor is the only place that sets the
    ''' underlying ParentListCollection, so a row keeps the collection it was built with.
    ''' </summary>
    Public ReadOnly Property ParentCollection As TuitionApplicant_SelectByDebtorAcademicYearViewModelCollection
        Get
            ' DirectCast throws InvalidCastException if ParentListCollection holds any other
            ' collection type. It returns Nothing when no parent was set, as in design mode.
            Return DirectCast(Me.ParentListCollection, TuitionApplicant_SelectByDebtorAcademicYearViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' This is the typed view of ItemModelBase. Assigning it replaces the whole backing model
    ''' without raising any property notifications.
    ''' </summary>
    Public Property ItemModel As TuitionApplicant_SelectByDebtorAcademicYearModel
        Get
            ' DirectCast throws if ItemModelBase holds a different model type and passes Nothing
            ' through, so every accessor below checks for Nothing first.
            Return DirectCast(Me.ItemModelBase, TuitionApplicant_SelectByDebtorAcademicYearModel)
        End Get
        Set(value As TuitionApplicant_SelectByDebtorAcademicYearModel)
            ' Every value getter and setter reads through ItemModel. Until a model is assigned
            ' here, the getters return Nothing or their type's default, and every value setter is
            ' skipped entirely, including its modified flags and its PropertyModified entry.
            ' Assigning a new model therefore changes what every field reads at once, with no
            ' per-field work.
            Me.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblTuitionApplicant", "AcademicYear")>
    Public Property AcademicYear As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                AcademicYear = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                ' The value comes straight from the model field without passing through
                ' ChangePropertyValue. Reading a value outside design mode therefore marks nothing
                ' as modified and raises no notification.
                Return Me.ItemModel.AcademicYear
            Else
                ' Null here covers two cases that a caller cannot tell apart: no model has been
                ' assigned, or the model's AcademicYear is itself null. AcademicYear_IsChecked and
                ' AcademicYear_Visible read through this getter, so they treat both cases the same
                ' way.
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' The model check wraps the whole setter. An assignment made before ItemModel is set
            ' leaves no trace at all: no change test, no notification, no modified flag and no
            ' PropertyModified entry.
            If Not Me.ItemModel Is Nothing Then
                ' The prior value is read before ChangePropertyValue writes the model field, so
                ' PropertyModified receives the value from before this assignment.
                Dim OldValue = Me.ItemModel.AcademicYear
                ' Change notifications fire only when ChangePropertyValue reports a real change.
                ' The modified flags and PropertyModified below run on every assignment, so
                ' writing back the same value still marks the row and its collection as modified.
                If ChangePropertyValue(Me.ItemModel.AcademicYear, value, "AcademicYear") Then
                    Me.RaisePropertyChanged("AcademicYear")
                    ' AcademicYear_Visible reads this value when viewing, so it is re-raised
                    ' alongside the value.
                    Me.RaisePropertyChanged("AcademicYear_Visible")
                End If
                ' The model, the collection and the row each carry their own modified flag, and
                ' this setter sets every one that applies, in that order. Every value setter in
                ' this class ends with the same four steps: MarkAsModified, the collection flag
                ' for attached rows, the row flag, and the PropertyModified entry.
                Me.ItemModel.MarkAsModified()
                ' The parent collection is flagged only for an attached item. A row built with
                ' Attach = False marks only itself and its model.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("AcademicYear", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The caption is recomputed on every read, and no setter in this class raises a change for any
    ''' _Label property. A caption that user code or the language lookup would change later appears
    ''' only when a binding reads it again.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            ' If the hook returns True while TempLabel is still empty, the result is an empty
            ' caption, not the language fallback. The fallback is used only when UserGetLabelDsc
            ' returns False.
            Dim TempLabel = ""
            ' A user-code label wins when UserGetLabelDsc returns True. Otherwise the language
            ' string is used, with the English text as its default.
            If UserGetLabelDsc("AcademicYear", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
        End Get
    End Property

    ''' <summary>
    ''' The checkbox state is not stored anywhere. It is simply whether AcademicYear holds a value,
    ''' so a direct assignment to AcademicYear also changes what this getter returns, although the
    ''' AcademicYear setter does not raise AcademicYear_IsChecked itself.
    ''' </summary>
    Public Property AcademicYear_IsChecked() As Boolean
        Get
            Return AcademicYear.HasValue
        End Get
        Set(value As Boolean)
            ' OldValue is the checkbox state, read through the AcademicYear getter. The log
            ' therefore records True or False rather than the cleared key, and it records False
            ' when there is no model.
            Dim OldValue = AcademicYear.HasValue
            If Not value Then
                ' Unchecking runs the full AcademicYear setter. When ChangePropertyValue reports
                ' the change, that setter raises AcademicYear and AcademicYear_Visible and flags
                ' the model, the row and the collection before the lines below run. For example,
                ' clearing a stored year announces AcademicYear_Visible twice: once in the setter
                ' and once below.
                AcademicYear = Nothing
            Else
                ' Ticking keeps the chosen academic year; only an empty box stays empty.
                If Not AcademicYear.HasValue Then AcademicYear = Nothing
            End If

            ' These two notifications and the PropertyModified call below run on every assignment,
            ' True or False. They run even with no model, when the AcademicYear setter above did
            ' nothing.
            RaisePropertyChanged("AcademicYear_IsChecked")
            RaisePropertyChanged("AcademicYear_Visible")

            ' The change is logged under the _IsChecked name with the old HasValue state,
            ' separately from the value change that the AcademicYear setter logs.
            PropertyModified("AcademicYear_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' This getter never touches ItemModel directly; it reads the AcademicYear getter. A row
    ''' without a model therefore reads a null year and is hidden in Viewing mode, unless the
    ''' user-code hook returns Visible.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' A user-code override decides first. Only UseDefaultRules falls through to the
            ' view-mode check, where Viewing hides a null AcademicYear and Amending and Inserting
            ' always show it. Any other enum value hides the field.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            If AcademicYear Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                ' Any visibility result other than the three handled values hides the field.
                Case Else
                    Return False
            End Select
            ' This line is reached only through the UseDefaultRules branch, because the Hidden,
            ' Visible and Case Else arms have already returned.
            Return True
        End Get
    End Property


    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' A null user tooltip also equals "" in VB, so both fall back to the fixed English
            ' prompt. Unlike the label, this prompt does not go through XperiosLanguage.
            Dim TempToolTip = Me.UserDefinedToolTip("AcademicYear")
            If TempToolTip = "" Then TempToolTip = "Enter AcademicYear"
            ' With no user tooltip, the prompt uses the unspaced property name.
            ' AcademicYear_ToolTip therefore reads "Enter AcademicYear", while the English
            ' fallback label reads "Academic Year". A user tooltip of a single space is not "", so
            ' it is returned as is and the prompt is not used.
            Return TempToolTip
        End Get
    End Property

    ''' <summary>
    ''' Activity is a non-nullable Guid. Unlike the nullable keys, it has no _IsChecked companion,
    ''' and this row offers no way to clear it to null; it can only be replaced by another Guid.
    ''' </summary>
    <VSEditor("tblActivity", "Activity")>
    Public Property Activity As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Activity = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.Activity
            Else
                ' With no item model, Return Nothing from a Guid property yields Guid.Empty rather
                ' than a null, so callers cannot tell "no model" from an empty key.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.Activity
                If ChangePropertyValue(Me.ItemModel.Activity, value, "Activity") Then
                    ' No Activity_Visible notification is raised, because Activity's visibility
                    ' never depends on its value.
                    Me.RaisePropertyChanged("Activity")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The entry is written even when ChangePropertyValue reported no change. In that
                ' case OldValue equals the value just assigned, so the log holds an entry whose
                ' old and new values match.
                PropertyModified("Activity", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Activity_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("Activity", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
        End Get
    End Property


    ''' <summary>
    ''' Only a Hidden result from the user-code hook, or a result outside the three named values,
    ''' hides Activity; no view mode does. The Amending, Inserting and Viewing arms below only fall
    ''' through to the final Return True.
    ''' </summary>
    Public ReadOnly Property Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        ' Every arm is empty, so under default rules Activity is visible in every
                        ' view mode, whatever its value.
                        Case TortenixCoreEnums.ViewModeEnum.Amending
                        Case TortenixCoreEnums.ViewModeEnum.Inserting
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property Activity_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("Activity")
            If TempToolTip = "" Then TempToolTip = "Enter Activity"
            Return TempToolTip
        End Get
    End Property

    ''' <summary>
    ''' The editor caps ActivityDsc at 100 characters. The setter itself does not enforce that
    ''' length.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a fixed placeholder that names the field, so a preview without
                ' a model still shows which column is which.
                Return "(ActivityDsc Value)"
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.ActivityDsc
            Else
                ' Null is returned both when there is no model and when the stored description is
                ' null. ActivityDsc_Visible treats either case as empty in Viewing mode.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped entirely. The stored text stays as it was, no
            ' notification fires and nothing is marked modified. To blank the field, assign "".
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OldValue = Me.ItemModel.ActivityDsc
                    ' Because Nothing never reaches this line, ChangePropertyValue only ever sees
                    ' non-null new text. A stored null can be replaced by text, but this setter
                    ' can never put a null back.
                    If ChangePropertyValue(Me.ItemModel.ActivityDsc, value, "ActivityDsc") Then
                        ' Only ActivityDsc is raised, although ActivityDsc_Visible reads this
                        ' value in Viewing mode.
                        Me.RaisePropertyChanged("ActivityDsc")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("ActivityDsc", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("ActivityDsc", TempLabel) Then
                Return TempLabel
            Else
                ' The fallback caption matches Activity_Label's, so both columns can show
                ' "Activity" unless a user label or translation tells them apart.
                Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
        End Get
    End Property


    ''' <summary>
    ''' This getter reads through the ActivityDsc getter. In design mode the placeholder text is
    ''' never empty, so under default rules the field shows in every mode there.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        ' Whitespace does not count as empty. A description of a single space is
                        ' not equal to "", so it keeps the field visible in Viewing mode.
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' VB's string "=" treats Nothing as equal to "", so a null ActivityDsc
                            ' is hidden in Viewing mode just as an empty one is.
                            If ActivityDsc = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("ActivityDsc")
            If TempToolTip = "" Then TempToolTip = "Enter ActivityDsc"
            Return TempToolTip
        End Get
    End Property


    ''' <summary>
    ''' ActivityRate follows the same nullable-key pattern as AcademicYear: a value, label,
    ''' checkbox, visibility and tooltip, with its _Visible companion re-raised whenever the value
    ''' changes.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityRate")>
    Public Property ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ActivityRate = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.ActivityRate
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.ActivityRate
                If ChangePropertyValue(Me.ItemModel.ActivityRate, value, "ActivityRate") Then
                    Me.RaisePropertyChanged("ActivityRate")
                    ' ActivityRate_IsChecked also follows HasValue, but it is not among the
                    ' notifications raised here; only its own setter raises it.
                    Me.RaisePropertyChanged("ActivityRate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ActivityRate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("ActivityRate", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
        End Get
    End Property

    Public Property ActivityRate_IsChecked() As Boolean
        Get
            Return ActivityRate.HasValue
        End Get
        Set(value As Boolean)
            ' OldValue is read through the ActivityRate getter rather than the model. With no
            ' model it is False, and the entry below still records that.
            Dim OldValue = ActivityRate.HasValue
            If Not value Then
                ' With a model and a stored rate, this runs the ActivityRate setter in full. The
                ' log then gains an ActivityRate entry holding the old key, ahead of the
                ' ActivityRate_IsChecked entry written below.
                ActivityRate = Nothing
            Else
                ' Ticking keeps the chosen activity rate; only an empty box stays empty.
                If Not ActivityRate.HasValue Then ActivityRate = Nothing
            End If

            RaisePropertyChanged("ActivityRate_IsChecked")
            RaisePropertyChanged("ActivityRate_Visible")

            PropertyModified("ActivityRate_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The test is Is Nothing on the nullable key, so in Viewing mode only a missing rate hides the
    ''' field; any stored Guid keeps it visible.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            If ActivityRate Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' A user tooltip is used whenever it is anything other than "" or null. For example, a single
    ''' space passes through as the tooltip, and "Enter ActivityRate" is not used.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("ActivityRate")
            If TempToolTip = "" Then TempToolTip = "Enter ActivityRate"
            Return TempToolTip
        End Get
    End Property

    ''' <summary>
    ''' The empty table name marks Age as a field with no table column named in its editor
    ''' attribute, unlike the tblTuitionApplicant fields.
    ''' </summary>
    <VSEditor("", "Age")>
    Public Property Age As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Age = 1
            ElseIf Not Me.ItemModel Is Nothing Then
                ' Age is read from the model as stored. This row never recomputes it from DOB, and
                ' the DOB setter and DOB_IsChecked leave Age untouched, so the two fields are set
                ' independently.
                Return Me.ItemModel.Age
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.Age
                ' Age_Visible hides only a stored 0 in Viewing mode, so it is raised together with
                ' the value. A change from 0 to 5, for example, makes the field visible with a
                ' notification rather than on a later read.
                If ChangePropertyValue(Me.ItemModel.Age, value, "Age") Then
                    Me.RaisePropertyChanged("Age")
                    Me.RaisePropertyChanged("Age_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' OldValue is an Integer?, so the first age entered on a model that held none is
                ' logged with a null old value.
                PropertyModified("Age", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Age_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("Age", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("Age", "Age")
            End If
        End Get
    End Property

    ''' <summary>
    ''' This getter reports only HasValue. An Age of 0 therefore shows as checked, even though
    ''' Age_Visible hides that field in Viewing mode.
    ''' </summary>
    Public Property Age_IsChecked() As Boolean
        Get
            Return Age.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = Age.HasValue
            ' Only unchecking changes Age. Checking leaves it null, so the getter, which follows
            ' HasValue, reads False again until an age is entered.
            If Not value Then
                ' Unlike the Guid and date checkboxes, this If has no Else branch, so a True
                ' assignment never reaches the Age setter and nothing is flagged as modified by
                ' it.
                Age = Nothing
            End If

            RaisePropertyChanged("Age_IsChecked")
            RaisePropertyChanged("Age_Visible")

            ' Logged with the old HasValue state under the _IsChecked name. Any value change is
            ' logged separately by the Age setter.
            PropertyModified("Age_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Age_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Age")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        ' Worked cases in Viewing mode: Age 0 returns False, while Age 12 falls
                        ' through to Return True. Negative ages are not treated specially and stay
                        ' visible.
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' For a null Age the comparison yields Nothing, which If treats as
                            ' False, so only an explicit 0 hides the field when viewing.
                            If Age = 0 Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property Age_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("Age")
            If TempToolTip = "" Then TempToolTip = "Enter Age"
            Return TempToolTip
        End Get
    End Property


    ''' <summary>
    ''' Booker is a nullable key separate from Debtor. Each has its own value, checkbox, visibility
    ''' and log entries, and no setter here copies one into the other.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Booker")>
    Public Property Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Booker = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.Booker
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.Booker
                If ChangePropertyValue(Me.ItemModel.Booker, value, "Booker") Then
                    Me.RaisePropertyChanged("Booker")
                    Me.RaisePropertyChanged("Booker_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' Entries are logged under the property name, so Booker and Booker_IsChecked
                ' produce separate entries: this one with the old Guid, and the checkbox entry
                ' with the old HasValue flag.
                PropertyModified("Booker", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Booker_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("Booker", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
        End Get
    End Property

    Public Property Booker_IsChecked() As Boolean
        Get
            Return Booker.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = Booker.HasValue
            If Not value Then
                ' With no model, the Booker setter ignores this assignment, yet the two
                ' notifications and the log entry below still run, with OldValue False.
                Booker = Nothing
            Else
                ' Ticking keeps the chosen booker; only an empty box stays empty.
                If Not Booker.HasValue Then Booker = Nothing
            End If

            RaisePropertyChanged("Booker_IsChecked")
            RaisePropertyChanged("Booker_Visible")

            PropertyModified("Booker_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Like the other nullable keys, this reads through the Booker getter. After Booker_IsChecked
    ''' is unchecked in Viewing mode, the field hides when a binding rereads it, and the checkbox
    ''' setter prompts that reread by raising Booker_Visible.
    ''' </summary>
    Public ReadOnly Property Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            If Booker Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    Public ReadOnly Property Booker_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("Booker")
            If TempToolTip = "" Then TempToolTip = "Enter Booker"
            Return TempToolTip
        End Get
    End Property

    ''' <summary>
    ''' The 30-character cap lives only in the editor attribute. The setter stores whatever non-null
    ''' text it is given, at any length.
    ''' </summary>
    <VSEditor("", "BookerFirstName", MaxLength:=30)>
    Public Property BookerFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BookerFirstName Value)"
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.BookerFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here as in every string setter, so the field is cleared only by
            ' assigning "".
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OldValue = Me.ItemModel.BookerFirstName
                    ' Only BookerFirstName is raised. BookerFirstName_Visible, which hides an
                    ' empty name in Viewing mode, is not re-announced when the name changes
                    ' between empty and non-empty.
                    If ChangePropertyValue(Me.ItemModel.BookerFirstName, value, "BookerFirstName") Then
                        Me.RaisePropertyChanged("BookerFirstName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("BookerFirstName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property BookerFirstName_Label() As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("BookerFirstName", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("BookerFirstName", "Booker First Name")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Amending and Inserting never hide this field for being empty; the empty-text test exists
    ''' only in the Viewing arm.
    ''' </summary>
    Public ReadOnly Property BookerFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookerFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' As with the other string fields, a null BookerFirstName compares
                            ' equal to "" here and hides the field when viewing.
                            If BookerFirstName = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property BookerFirstName_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("BookerFirstName")
            If TempToolTip = "" Then TempToolTip = "Enter BookerFirstName"
            Return TempToolTip
        End Get
    End Property


    <VSEditor("", "BookerLastName", MaxLength:=30)>
    Public Property BookerLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BookerLastName Value)"
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.BookerLastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so clearing the surname needs an assignment of "". A caller that
            ' passes Nothing for an emptied box leaves the previous surname in the model and marks
            ' nothing as modified.
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OldValue = Me.ItemModel.BookerLastName
                    If ChangePropertyValue(Me.ItemModel.BookerLastName, value, "BookerLastName") Then
                        ' Only BookerLastName itself is announced; BookerLastName_Visible is not
                        ' raised here.
                        Me.RaisePropertyChanged("BookerLastName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("BookerLastName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property BookerLastName_Label() As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("BookerLastName", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("BookerLastName", "Booker Last Name")
            End If
        End Get
    End Property

    Public ReadOnly Property BookerLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookerLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' A null or empty BookerLastName hides the field when viewing, because
                            ' VB string "=" treats Nothing as "".
                            If BookerLastName = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property BookerLastName_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("BookerLastName")
            If TempToolTip = "" Then TempToolTip = "Enter BookerLastName"
            Return TempToolTip
        End Get
    End Property

    <VSEditor("", "ContactID")>
    Public Property ContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ContactID = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.ContactID
            Else
                ' With no model this yields Guid.Empty, not a null.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.ContactID
                If ChangePropertyValue(Me.ItemModel.ContactID, value, "ContactID") Then
                    ' ContactID_Visible does not depend on the value, so only ContactID itself is
                    ' raised.
                    Me.RaisePropertyChanged("ContactID")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' OldValue is a Guid and never null, so every ContactID log entry carries a
                ' concrete previous key, even when the value did not change.
                PropertyModified("ContactID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("ContactID", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
        End Get
    End Property


    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        ' All arms are empty, so under default rules ContactID is always visible,
                        ' even when it holds Guid.Empty.
                        Case TortenixCoreEnums.ViewModeEnum.Amending
                        Case TortenixCoreEnums.ViewModeEnum.Inserting
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("ContactID")
            If TempToolTip = "" Then TempToolTip = "Enter ContactID"
            Return TempToolTip
        End Get
    End Property


    ''' <summary>
    ''' The editor accepts up to 100 characters for ContactName, more than the 30 allowed for each
    ''' booker and pupil name part. The setter checks neither length.
    ''' </summary>
    <VSEditor("", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.ContactName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OldValue = Me.ItemModel.ContactName
                    ' Only ContactName is raised. ContactName_Visible, which hides an empty name
                    ' in Viewing mode, gets no notification from this setter.
                    If ChangePropertyValue(Me.ItemModel.ContactName, value, "ContactName") Then
                        Me.RaisePropertyChanged("ContactName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("ContactName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label() As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("ContactName", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
        End Get
    End Property

    ''' <summary>
    ''' In design mode the placeholder text is never empty, so under default rules this field shows
    ''' in every mode there.
    ''' </summary>
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' A null ContactName counts as empty here and hides the field in
                            ' Viewing mode.
                            If ContactName = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("ContactName")
            If TempToolTip = "" Then TempToolTip = "Enter ContactName"
            Return TempToolTip
        End Get
    End Property


    ''' <summary>
    ''' Debtor follows the nullable-key pattern. Changing or clearing it here does not remove the
    ''' row from its collection or re-filter that collection; the setter touches only the model, the
    ''' flags and the log.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Debtor")>
    Public Property Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Debtor = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.Debtor
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.Debtor
                If ChangePropertyValue(Me.ItemModel.Debtor, value, "Debtor") Then
                    Me.RaisePropertyChanged("Debtor")
                    Me.RaisePropertyChanged("Debtor_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Debtor", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("Debtor", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
        End Get
    End Property

    Public Property Debtor_IsChecked() As Boolean
        Get
            Return Debtor.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = Debtor.HasValue
            If Not value Then
                ' Unchecking a row whose Debtor is already null still logs Debtor_IsChecked with
                ' OldValue False and re-raises both notifications. Whether the Debtor setter also
                ' logs depends on a model being present.
                Debtor = Nothing
            Else
                ' Ticking keeps the chosen debtor; only an empty box stays empty.
                If Not Debtor.HasValue Then Debtor = Nothing
            End If

            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")

            PropertyModified("Debtor_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            If Debtor Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("Debtor")
            If TempToolTip = "" Then TempToolTip = "Enter Debtor"
            Return TempToolTip
        End Get
    End Property


    ''' <summary>
    ''' The text is rebuilt on every read from DOB and the current UI culture. The time of day is
    ''' not part of the format, so two DOB values on the same day format identically.
    ''' </summary>
    Public ReadOnly Property DOB_Formatted As String
        Get
            Dim TempFormatted = ""
            ' A user-code formatter, if it returns True, replaces the built-in format entirely.
            If UserGetFormattedValue("DOB", TempFormatted) Then
                ' The hook's text is returned as is, even when DOB is null, so user code decides
                ' what an empty date shows.
                Return TempFormatted
            Else
                ' A null DOB formats as "", the initial value of TempFormatted.
                If DOB Is Nothing Then Return TempFormatted
                ' The format follows the UI culture, not the formatting culture. The day prints as
                ' two digits, the month as the culture's abbreviated name, and the year as two
                ' digits, for example 05-Mar-24 under an English UI culture.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
            End If
        End Get
    End Property


    ''' <summary>
    ''' DOB is a nullable date whose checkbox seeds today's date. The setter re-raises its Formatted
    ''' and Visible companions, while the label and tooltip never change with the value.
    ''' </summary>
    <VSEditor("", "DOB")>
    Public Property DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                DOB = "01-Jan-2000"
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.DOB
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.DOB
                If ChangePropertyValue(Me.ItemModel.DOB, value, "DOB") Then
                    Me.RaisePropertyChanged("DOB")
                    ' DOB_Formatted and DOB_Visible both derive from DOB, so they are re-raised
                    ' together with it.
                    Me.RaisePropertyChanged("DOB_Formatted")
                    Me.RaisePropertyChanged("DOB_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("DOB", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DOB_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("DOB", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
        End Get
    End Property

    Public Property DOB_IsChecked() As Boolean
        Get
            Return DOB.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = DOB.HasValue
            ' Checking a box that is already checked overwrites the stored birth date with today's
            ' date, because the Else branch assigns unconditionally. The DOB setter then announces
            ' DOB, DOB_Formatted and DOB_Visible if the date was different.
            If Not value Then
                ' Clearing goes through the DOB setter, which also re-raises DOB_Formatted, so the
                ' shown text becomes "" as the box clears.
                DOB = Nothing
            Else
                ' Checking the box seeds today's local date with the time set to midnight.
                ' Unchecking clears the date.
                DOB = Date.Now.Date
            End If

            ' These notifications follow the DOB setter's own, so a single click can raise
            ' DOB_Visible twice.
            RaisePropertyChanged("DOB_IsChecked")
            RaisePropertyChanged("DOB_Visible")

            PropertyModified("DOB_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' With a model present, a date seeded by DOB_IsChecked is never null. Ticking the box
    ''' therefore makes the field visible in every view mode under default rules.
    ''' </summary>
    Public ReadOnly Property DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            If DOB Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    Public ReadOnly Property DOB_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("DOB")
            If TempToolTip = "" Then TempToolTip = "Enter DOB"
            Return TempToolTip
        End Get
    End Property


    ''' <summary>
    ''' Like DOB_Formatted, this text is rebuilt on every read. Changes to it are announced by the
    ''' FinishDate setter, and so also by FinishDate_IsChecked, which goes through that setter.
    ''' </summary>
    Public ReadOnly Property FinishDate_Formatted As String
        Get
            Dim TempFormatted = ""
            If UserGetFormattedValue("FinishDate", TempFormatted) Then
                Return TempFormatted
            Else
                ' A null FinishDate formats as "".
                If FinishDate Is Nothing Then Return TempFormatted
                ' This uses the same pattern as DOB_Formatted: a day of 7 prints as 07, the month
                ' prints as the UI culture's abbreviated name, and a four-digit year prints as its
                ' last two digits.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
            End If
        End Get
    End Property


    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public Property FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                FinishDate = "01-Jan-2000"
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.FinishDate
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.FinishDate
                If ChangePropertyValue(Me.ItemModel.FinishDate, value, "FinishDate") Then
                    Me.RaisePropertyChanged("FinishDate")
                    ' The formatted text and the visibility both derive from FinishDate and are
                    ' refreshed with it.
                    Me.RaisePropertyChanged("FinishDate_Formatted")
                    Me.RaisePropertyChanged("FinishDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("FinishDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FinishDate_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("FinishDate", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
        End Get
    End Property

    ''' <summary>
    ''' This getter follows HasValue only. Neither this property nor the FinishDate setter compares
    ''' FinishDate with StartDate, so a finish date earlier than the start date is stored as given.
    ''' </summary>
    Public Property FinishDate_IsChecked() As Boolean
        Get
            Return FinishDate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = FinishDate.HasValue
            If Not value Then
                FinishDate = Nothing
            Else
                ' Checking seeds today's local date at midnight. Unchecking clears it.
                FinishDate = Date.Now.Date
            End If

            ' Checking seeds today's date even when a finish date was already set. The FinishDate
            ' setter logs that old date, and this setter then logs the old HasValue under
            ' FinishDate_IsChecked.
            RaisePropertyChanged("FinishDate_IsChecked")
            RaisePropertyChanged("FinishDate_Visible")

            PropertyModified("FinishDate_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Both the FinishDate setter and FinishDate_IsChecked raise this property, so a date cleared
    ''' in Viewing mode hides the field with a notification rather than on a later read.
    ''' </summary>
    Public ReadOnly Property FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            If FinishDate Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    Public ReadOnly Property FinishDate_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("FinishDate")
            If TempToolTip = "" Then TempToolTip = "Enter FinishDate"
            Return TempToolTip
        End Get
    End Property


    ''' <summary>
    ''' ProgressedFrom is a nullable key that may stay empty. Nothing in this row checks that it
    ''' differs from TuitionApplicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedFrom")>
    Public Property ProgressedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ProgressedFrom = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.ProgressedFrom
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.ProgressedFrom
                If ChangePropertyValue(Me.ItemModel.ProgressedFrom, value, "ProgressedFrom") Then
                    Me.RaisePropertyChanged("ProgressedFrom")
                    Me.RaisePropertyChanged("ProgressedFrom_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ProgressedFrom", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ProgressedFrom_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("ProgressedFrom", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
        End Get
    End Property

    Public Property ProgressedFrom_IsChecked() As Boolean
        Get
            Return ProgressedFrom.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = ProgressedFrom.HasValue
            If Not value Then
                ' Clearing goes through the ProgressedFrom setter, the only place that raises
                ' ProgressedFrom itself. This setter adds only the _IsChecked and _Visible
                ' notifications.
                ProgressedFrom = Nothing
            Else
                ' Ticking keeps the chosen application it progressed from; only an empty box stays empty.
                If Not ProgressedFrom.HasValue Then ProgressedFrom = Nothing
            End If

            RaisePropertyChanged("ProgressedFrom_IsChecked")
            RaisePropertyChanged("ProgressedFrom_Visible")

            PropertyModified("ProgressedFrom_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ProgressedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            If ProgressedFrom Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("ProgressedFrom")
            If TempToolTip = "" Then TempToolTip = "Enter ProgressedFrom"
            Return TempToolTip
        End Get
    End Property


    <VSEditor("tblTuitionApplicant", "ProspectusItem")>
    Public Property ProspectusItem As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ProspectusItem = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.ProspectusItem
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.ProspectusItem
                ' ProspectusItem_Visible is raised with the value because Viewing mode hides a
                ' null item. ProspectusItem_IsChecked is left to its own setter.
                If ChangePropertyValue(Me.ItemModel.ProspectusItem, value, "ProspectusItem") Then
                    Me.RaisePropertyChanged("ProspectusItem")
                    Me.RaisePropertyChanged("ProspectusItem_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ProspectusItem", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ProspectusItem_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("ProspectusItem", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            End If
        End Get
    End Property

    Public Property ProspectusItem_IsChecked() As Boolean
        Get
            Return ProspectusItem.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = ProspectusItem.HasValue
            If Not value Then
                ProspectusItem = Nothing
            Else
                ' Ticking keeps the chosen prospectus item; only an empty box stays empty.
                If Not ProspectusItem.HasValue Then ProspectusItem = Nothing
            End If

            RaisePropertyChanged("ProspectusItem_IsChecked")
            RaisePropertyChanged("ProspectusItem_Visible")

            ' This entry records the old HasValue, not the old key. When an item was cleared, the
            ' ProspectusItem setter has already logged the key itself.
            PropertyModified("ProspectusItem_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            If ProspectusItem Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    Public ReadOnly Property ProspectusItem_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("ProspectusItem")
            If TempToolTip = "" Then TempToolTip = "Enter ProspectusItem"
            Return TempToolTip
        End Get
    End Property

    ''' <summary>
    ''' PupilFirstName is stored separately from PupilLastName, and no combined name is built or
    ''' refreshed in this row.
    ''' </summary>
    <VSEditor("", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilFirstName Value)"
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.PupilFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is dropped outright, so this setter never stores a null; the first name is
            ' cleared only by assigning "".
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OldValue = Me.ItemModel.PupilFirstName
                    ' Only PupilFirstName is raised. PupilFirstName_Visible is not re-raised when
                    ' the name turns empty or non-empty.
                    If ChangePropertyValue(Me.ItemModel.PupilFirstName, value, "PupilFirstName") Then
                        Me.RaisePropertyChanged("PupilFirstName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("PupilFirstName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label() As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("PupilFirstName", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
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
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' A null PupilFirstName compares equal to "" and hides the field when
                            ' viewing.
                            If PupilFirstName = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("PupilFirstName")
            If TempToolTip = "" Then TempToolTip = "Enter PupilFirstName"
            Return TempToolTip
        End Get
    End Property


    <VSEditor("", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilLastName Value)"
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.PupilLastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OldValue = Me.ItemModel.PupilLastName
                    ' As with the first name, only PupilLastName is announced here, not
                    ' PupilLastName_Visible.
                    If ChangePropertyValue(Me.ItemModel.PupilLastName, value, "PupilLastName") Then
                        Me.RaisePropertyChanged("PupilLastName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("PupilLastName", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label() As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("PupilLastName", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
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
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' A null PupilLastName compares equal to "" and hides the field when
                            ' viewing.
                            If PupilLastName = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("PupilLastName")
            If TempToolTip = "" Then TempToolTip = "Enter PupilLastName"
            Return TempToolTip
        End Get
    End Property

    ''' <summary>
    ''' PupilSchoolYear is a nullable number kept beside PupilSchoolYearDsc and SchoolYearOffset.
    ''' Each is set on its own, and no setter here derives one from another.
    ''' </summary>
    <VSEditor("", "PupilSchoolYear")>
    Public Property PupilSchoolYear As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                PupilSchoolYear = 1
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.PupilSchoolYear
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.PupilSchoolYear
                ' PupilSchoolYear_Visible depends on the value only in Viewing mode, where a
                ' change to or from 0 flips it. Going from 0 to 3, for example, makes the field
                ' visible.
                If ChangePropertyValue(Me.ItemModel.PupilSchoolYear, value, "PupilSchoolYear") Then
                    Me.RaisePropertyChanged("PupilSchoolYear")
                    Me.RaisePropertyChanged("PupilSchoolYear_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PupilSchoolYear", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilSchoolYear_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("PupilSchoolYear", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If
        End Get
    End Property

    Public Property PupilSchoolYear_IsChecked() As Boolean
        Get
            ' Only HasValue is tested, so a school year of 0 counts as checked.
            Return PupilSchoolYear.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = PupilSchoolYear.HasValue
            ' Only unchecking clears PupilSchoolYear. Checking leaves a null value in place, so
            ' the box reads back False until a year is entered.
            If Not value Then
                PupilSchoolYear = Nothing
            End If

            RaisePropertyChanged("PupilSchoolYear_IsChecked")
            RaisePropertyChanged("PupilSchoolYear_Visible")

            PropertyModified("PupilSchoolYear_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' For a null PupilSchoolYear the comparison yields Nothing, which If
                            ' treats as False, so only an explicit 0 hides the field when viewing.
                            If PupilSchoolYear = 0 Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYear_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("PupilSchoolYear")
            If TempToolTip = "" Then TempToolTip = "Enter PupilSchoolYear"
            Return TempToolTip
        End Get
    End Property

    ''' <summary>
    ''' The editor caps PupilSchoolYearDsc at 20 characters. The setter does not check the length.
    ''' </summary>
    <VSEditor("", "PupilSchoolYearDsc", MaxLength:=20)>
    Public Property PupilSchoolYearDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilSchoolYearDsc Value)"
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.PupilSchoolYearDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OldValue = Me.ItemModel.PupilSchoolYearDsc
                    If ChangePropertyValue(Me.ItemModel.PupilSchoolYearDsc, value, "PupilSchoolYearDsc") Then
                        Me.RaisePropertyChanged("PupilSchoolYearDsc")
                        ' Unlike the pupil and booker name fields, this description re-raises its
                        ' _Visible companion, which hides an empty description in Viewing mode.
                        Me.RaisePropertyChanged("PupilSchoolYearDsc_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("PupilSchoolYearDsc", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilSchoolYearDsc_Label() As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("PupilSchoolYearDsc", TempLabel) Then
                Return TempLabel
            Else
                ' The fallback caption matches PupilSchoolYear_Label's.
                Return XperiosLanguage.GetLanguageString("PupilSchoolYearDsc", "Pupil School Year")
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
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' A null PupilSchoolYearDsc compares equal to "" and hides the field
                            ' when viewing.
                            If PupilSchoolYearDsc = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYearDsc_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("PupilSchoolYearDsc")
            If TempToolTip = "" Then TempToolTip = "Enter PupilSchoolYearDsc"
            Return TempToolTip
        End Get
    End Property


    ''' <summary>
    ''' Remission and RemissionDsc have separate editor attributes and separate setters, and this
    ''' row keeps no link between the key and its description.
    ''' </summary>
    <VSEditor("tblRemission", "Remission")>
    Public Property Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Remission = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.Remission
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.Remission
                If ChangePropertyValue(Me.ItemModel.Remission, value, "Remission") Then
                    Me.RaisePropertyChanged("Remission")
                    Me.RaisePropertyChanged("Remission_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Remission", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Remission_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("Remission", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
        End Get
    End Property

    Public Property Remission_IsChecked() As Boolean
        Get
            Return Remission.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = Remission.HasValue
            If Not value Then
                ' Clearing Remission leaves RemissionDsc untouched, so the description keeps its
                ' text and its own visibility after the key is gone.
                Remission = Nothing
            Else
                ' Ticking keeps the chosen remission; only an empty box stays empty.
                If Not Remission.HasValue Then Remission = Nothing
            End If

            RaisePropertyChanged("Remission_IsChecked")
            RaisePropertyChanged("Remission_Visible")

            PropertyModified("Remission_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            If Remission Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    Public ReadOnly Property Remission_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("Remission")
            If TempToolTip = "" Then TempToolTip = "Enter Remission"
            Return TempToolTip
        End Get
    End Property

    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public Property RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionDsc Value)"
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.RemissionDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OldValue = Me.ItemModel.RemissionDsc
                    If ChangePropertyValue(Me.ItemModel.RemissionDsc, value, "RemissionDsc") Then
                        ' RemissionDsc_Visible is raised with the value, so blanking the
                        ' description to "" hides it at once in Viewing mode.
                        Me.RaisePropertyChanged("RemissionDsc")
                        Me.RaisePropertyChanged("RemissionDsc_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("RemissionDsc", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RemissionDsc_Label() As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("RemissionDsc", TempLabel) Then
                Return TempLabel
            Else
                ' The fallback caption matches Remission_Label's.
                Return XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
        End Get
    End Property

    Public ReadOnly Property RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' A null RemissionDsc compares equal to "" and hides the field when
                            ' viewing.
                            If RemissionDsc = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property RemissionDsc_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("RemissionDsc")
            If TempToolTip = "" Then TempToolTip = "Enter RemissionDsc"
            Return TempToolTip
        End Get
    End Property

    <VSEditor("", "SchoolYearOffset")>
    Public Property SchoolYearOffset As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                SchoolYearOffset = 1
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.SchoolYearOffset
            Else
                ' Return Nothing from an Integer property yields 0, which SchoolYearOffset_Visible
                ' treats as "no value" when viewing.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.SchoolYearOffset
                If ChangePropertyValue(Me.ItemModel.SchoolYearOffset, value, "SchoolYearOffset") Then
                    ' SchoolYearOffset_Visible does depend on the value (0 hides it when viewing),
                    ' yet only SchoolYearOffset is raised here. A bound visibility refreshes on
                    ' its own next read, not on this change.
                    Me.RaisePropertyChanged("SchoolYearOffset")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("SchoolYearOffset", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolYearOffset_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("SchoolYearOffset", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
        End Get
    End Property


    Public ReadOnly Property SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    ' Negative offsets such as -1 are not zero, so they stay visible in Viewing
                    ' mode, like any positive offset.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' Zero counts as empty, so an offset of 0 is hidden in Viewing mode
                            ' even when it is a real value. A model-less row also reads 0 here.
                            If SchoolYearOffset = 0 Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property SchoolYearOffset_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("SchoolYearOffset")
            If TempToolTip = "" Then TempToolTip = "Enter SchoolYearOffset"
            Return TempToolTip
        End Get
    End Property


    <VSEditor("tblTuitionApplicant", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ServiceType = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.ServiceType
            Else
                ' With no model this yields Guid.Empty, not a null.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.ServiceType
                If ChangePropertyValue(Me.ItemModel.ServiceType, value, "ServiceType") Then
                    ' ServiceType_Visible does not read the value, so raising ServiceType alone
                    ' covers it. ServiceTypeCategory is neither changed nor re-raised when the
                    ' type changes.
                    Me.RaisePropertyChanged("ServiceType")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ServiceType", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("ServiceType", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
        End Get
    End Property


    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        ' All arms are empty, so under default rules ServiceType is always visible
                        ' in every mode.
                        Case TortenixCoreEnums.ViewModeEnum.Amending
                        Case TortenixCoreEnums.ViewModeEnum.Inserting
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("ServiceType")
            If TempToolTip = "" Then TempToolTip = "Enter ServiceType"
            Return TempToolTip
        End Get
    End Property


    ''' <summary>
    ''' A Byte holds 0 to 255, so an Integer outside that range fails in conversion at the caller
    ''' before this setter runs.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ServiceTypeCategory = 1
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.ServiceTypeCategory
            Else
                ' Return Nothing from a Byte property yields 0.
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.ServiceTypeCategory
                If ChangePropertyValue(Me.ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                    Me.RaisePropertyChanged("ServiceTypeCategory")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' OldValue is a Byte, so the log records the previous category number.
                PropertyModified("ServiceTypeCategory", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("ServiceTypeCategory", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
        End Get
    End Property


    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        ' All arms are empty, so under default rules ServiceTypeCategory is always
                        ' visible in every mode.
                        Case TortenixCoreEnums.ViewModeEnum.Amending
                        Case TortenixCoreEnums.ViewModeEnum.Inserting
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("ServiceTypeCategory")
            If TempToolTip = "" Then TempToolTip = "Enter ServiceTypeCategory"
            Return TempToolTip
        End Get
    End Property


    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim TempFormatted = ""
            If UserGetFormattedValue("StartDate", TempFormatted) Then
                Return TempFormatted
            Else
                ' A null StartDate formats as "".
                If StartDate Is Nothing Then Return TempFormatted
                ' The pattern is fixed here rather than taken from the culture's short date
                ' pattern. Only the month abbreviation varies with CurrentUICulture, and the
                ' dashes are literal characters.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
        End Get
    End Property


    ''' <summary>
    ''' StartDate's checkbox seeds today's date just as FinishDate's does, so ticking both on the
    ''' same day stores the same date in each.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public Property StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                StartDate = "01-Jan-2000"
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.StartDate
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.StartDate
                If ChangePropertyValue(Me.ItemModel.StartDate, value, "StartDate") Then
                    Me.RaisePropertyChanged("StartDate")
                    ' The formatted text and the visibility both derive from StartDate and are
                    ' refreshed with it.
                    Me.RaisePropertyChanged("StartDate_Formatted")
                    Me.RaisePropertyChanged("StartDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("StartDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("StartDate", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
        End Get
    End Property

    Public Property StartDate_IsChecked() As Boolean
        Get
            Return StartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = StartDate.HasValue
            If Not value Then
                ' Clearing goes through the StartDate setter, which re-raises StartDate_Formatted,
                ' so the shown text becomes "" as the box clears.
                StartDate = Nothing
            Else
                ' Checking seeds today's local date at midnight. Unchecking clears it.
                StartDate = Date.Now.Date
            End If

            ' Checking writes today's date whether or not a start date was already set, replacing
            ' any earlier one, and whether or not FinishDate is set.
            RaisePropertyChanged("StartDate_IsChecked")
            RaisePropertyChanged("StartDate_Visible")

            PropertyModified("StartDate_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In Amending and Inserting modes a null StartDate stays visible. Only Viewing hides it, and
    ''' only while it is null.
    ''' </summary>
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            If StartDate Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("StartDate")
            If TempToolTip = "" Then TempToolTip = "Enter StartDate"
            Return TempToolTip
        End Get
    End Property


    ''' <summary>
    ''' MaxLength:=1 limits Status to a single character.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Status Value)"
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.Status
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so Status keeps its previous value. MaxLength of 1 makes this a
            ' single-character code.
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OldValue = Me.ItemModel.Status
                    ' Only Status is announced. Status_Visible, which hides an empty status in
                    ' Viewing mode, is not re-raised here.
                    If ChangePropertyValue(Me.ItemModel.Status, value, "Status") Then
                        Me.RaisePropertyChanged("Status")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("Status", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label() As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("Status", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("Status", "Status")
            End If
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' A null Status compares equal to "" and hides the field when viewing.
                            If Status = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("Status")
            If TempToolTip = "" Then TempToolTip = "Enter Status"
            Return TempToolTip
        End Get
    End Property


    <VSEditor("tblTuitionApplicant", "Subject")>
    Public Property Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Subject = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.Subject
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.Subject
                If ChangePropertyValue(Me.ItemModel.Subject, value, "Subject") Then
                    Me.RaisePropertyChanged("Subject")
                    Me.RaisePropertyChanged("Subject_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Subject", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("Subject", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
        End Get
    End Property

    Public Property Subject_IsChecked() As Boolean
        Get
            Return Subject.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = Subject.HasValue
            If Not value Then
                ' Clearing Subject leaves SubjectDsc as it was; the key and its description are
                ' stored and shown independently.
                Subject = Nothing
            Else
                ' Ticking keeps the chosen subject; only an empty box stays empty.
                If Not Subject.HasValue Then Subject = Nothing
            End If

            RaisePropertyChanged("Subject_IsChecked")
            RaisePropertyChanged("Subject_Visible")

            PropertyModified("Subject_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            If Subject Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("Subject")
            If TempToolTip = "" Then TempToolTip = "Enter Subject"
            Return TempToolTip
        End Get
    End Property

    ''' <summary>
    ''' The description's editor attribute names tblSubject, while the Subject key's names
    ''' tblTuitionApplicant. The two are edited through separate setters.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public Property SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubjectDsc Value)"
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.SubjectDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OldValue = Me.ItemModel.SubjectDsc
                    If ChangePropertyValue(Me.ItemModel.SubjectDsc, value, "SubjectDsc") Then
                        Me.RaisePropertyChanged("SubjectDsc")
                        ' SubjectDsc_Visible is raised with the value, so blanking the description
                        ' hides it at once in Viewing mode.
                        Me.RaisePropertyChanged("SubjectDsc_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("SubjectDsc", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SubjectDsc_Label() As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("SubjectDsc", TempLabel) Then
                Return TempLabel
            Else
                ' The fallback caption matches Subject_Label's.
                Return XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
        End Get
    End Property

    Public ReadOnly Property SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                            ' A null SubjectDsc compares equal to "" and hides the field when
                            ' viewing.
                            If SubjectDsc = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property SubjectDsc_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("SubjectDsc")
            If TempToolTip = "" Then TempToolTip = "Enter SubjectDsc"
            Return TempToolTip
        End Get
    End Property


    ''' <summary>
    ''' TuitionApplicant is a plain Guid with no checkbox, so the row cannot clear it to null. It is
    ''' written like any other field and sets the same modified flags.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                TuitionApplicant = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.TuitionApplicant
            Else
                ' With no model this yields Guid.Empty, not a null.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue = Me.ItemModel.TuitionApplicant
                If ChangePropertyValue(Me.ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                    Me.RaisePropertyChanged("TuitionApplicant")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("TuitionApplicant", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim TempLabel = ""
            If UserGetLabelDsc("TuitionApplicant", TempLabel) Then
                Return TempLabel
            Else
                Return XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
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
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        ' All arms are empty, so under default rules the TuitionApplicant key is
                        ' always visible in every mode.
                        Case TortenixCoreEnums.ViewModeEnum.Amending
                        Case TortenixCoreEnums.ViewModeEnum.Inserting
                        Case TortenixCoreEnums.ViewModeEnum.Viewing
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            Dim TempToolTip = Me.UserDefinedToolTip("TuitionApplicant")
            If TempToolTip = "" Then TempToolTip = "Enter TuitionApplicant"
            Return TempToolTip
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection, so a row only reaches its updateable parent through the
    ''' collection it was constructed with.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' In design mode the constructor never sets a parent, so this guard returns Nothing
            ' there instead of failing.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                ' The row stores no link of its own. It returns whatever the parent collection
                ' reports at the moment of the read.
                Return Me.ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' This takes the same route as ParentUpdateableViewModel and reads through the parent
    ''' collection on every access.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            ' Returns Nothing for a row with no parent collection, as in design mode.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Outside design mode, Attach = True needs a non-Nothing ParentCollection, because the row
    ''' adds itself to that collection's VmList. With Attach = False the parent link is still kept,
    ''' but the row is not listed, and its setters never flag the collection as modified.
    ''' </summary>
    Public Sub New(ParentCollection As TuitionApplicant_SelectByDebtorAcademicYearViewModelCollection, Attach As Boolean)

        ' In design mode the parent link, Attached flag and list membership are all skipped, so
        ' ParentCollection stays Nothing and setters never touch a collection.
        If Not Bootstrapper.IsDesignMode Then
            ' The link is stored through the base ParentListCollection, which the typed
            ' ParentCollection property casts back on each read.
            Me.ParentListCollection = ParentCollection
            ' Attached is recorded before the add below, and every value setter tests it before
            ' setting ParentCollection.Modified.
            Me.Attached = Attach
            ' Each construction with Attach = True appends to VmList with no duplicate check, so
            ' only one row should be built per model.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run, so both can
        ' read it. It is set in design mode as well.
        Me.ItemTypeDsc = "TuitionApplicant_SelectByDebtorAcademicYears"

        ' Both calls run inside the constructor, after ItemTypeDsc is set and, outside design
        ' mode, after the parent link and Attached flag are in place.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Returns a row whose setters take effect, because a model is assigned before return. A row
    ''' made only through New has no model and ignores every value write.
    ''' </summary>
    Public Shared ReadOnly Property TuitionApplicant_SelectByDebtorAcademicYearViewModel_DesignMode As TuitionApplicant_SelectByDebtorAcademicYearViewModel
        Get
            ' Each read builds a new collection, row and empty model, so no instance is shared
            ' between reads. Outside design mode the row attaches to its own new collection.
            Dim NewViewModel As New TuitionApplicant_SelectByDebtorAcademicYearViewModel(New TuitionApplicant_SelectByDebtorAcademicYearViewModelCollection, True)
            ' No field of the new model is filled in here, so the row shows the model's own
            ' defaults.
            Dim NewItemModel As New TuitionApplicant_SelectByDebtorAcademicYearModel
            ' The model is assigned after construction, so InitialiseViewModel runs while
            ' ItemModelBase is still unset.
            NewViewModel.ItemModelBase = NewItemModel
            ' In design mode the returned row has no parent collection, so
            ' ParentUpdateableViewModel and ParentContainerViewModel both return Nothing for it.
            Return NewViewModel
        End Get
    End Property

End Class
