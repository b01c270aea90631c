' Presents one row of a school tuition statistics model for viewing and editing in a list, pairing
' each stored field with label, tooltip, visibility and, for the nullable counts, checkbox
' properties that a bound view reads by name. Reads and writes go through the model held in
' ItemModelBase. Every write that finds a model flags the model, this item and, when attached, the
' owning collection as modified, then reports the prior value to PropertyModified. Visibility
' combines the user's access level from UserCodeCheckVisibility with the current ViewMode, and
' labels and tooltips prefer user-defined text over built-in wording. The constructor links the
' row to its collection before the base initialisation runs, except in design mode, where the
' value getters return a fixed sample instead of model data.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.Tools

''' <summary>
''' Each of the six nullable count fields follows one pattern: a value property bound to the model,
''' then _Label, _IsChecked, _Visible and _ToolTip companions keyed by the same string name.
''' ServiceTypeCategory follows the pattern without an _IsChecked companion.
''' </summary>
Public Class TuitionApplicant_SelectSchoolTuitionStatsViewModel
    Inherits ListItemBaseViewModel

#Region "Public Properties"

#Region "Modal Properties"

    ''' <summary>
    ''' Returns the base ParentListCollection typed as this row's collection; the constructor stores
    ''' that link only outside design mode, so a row built in design mode sees Nothing here.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As TuitionApplicant_SelectSchoolTuitionStatsViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase, which the value properties test for Nothing before touching
    ''' any field.
    ''' </summary>
    Public Overloads Property ItemModel() As TuitionApplicant_SelectSchoolTuitionStatsModel
        Get
            ' CType throws if the base holds a model of another type, and yields Nothing when no
            ' model has been assigned yet.
            Return CType(MyBase.ItemModelBase, TuitionApplicant_SelectSchoolTuitionStatsModel)
        End Get
        Set(value As TuitionApplicant_SelectSchoolTuitionStatsModel)
            ' Writes straight to the base with no change notification and no modified flagging.
            MyBase.ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Model Bound Properties"

    ''' <summary>
    ''' The string "BlockSchoolBilledPupils" also keys the label, visibility, tooltip, change
    ''' notifications and PropertyModified calls below, so a rename has to change all of those
    ''' strings together.
    ''' </summary>
    <VSEditor("", "BlockSchoolBilledPupils")>
    Public Property BlockSchoolBilledPupils() As Integer?
        Get
            ' In design mode the getter returns 1 without touching any model, so the designer
            ' never needs ItemModel to be set.
            If Bootstrapper.IsDesignMode Then Return 1
            ' With no model the result is Nothing; otherwise the model's nullable value comes back
            ' as it is, with an empty field also returning Nothing.
            If ItemModel IsNot Nothing Then
                If ItemModel.BlockSchoolBilledPupils.HasValue Then
                    Return ItemModel.BlockSchoolBilledPupils
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer?)
            ' Without a model the assignment is dropped: nothing is stored, raised or flagged.
            If ItemModel IsNot Nothing Then
                ' The old value is read from the model, not through the getter, before
                ' ChangePropertyValue runs. PropertyModified therefore reports what the field
                ' held, never the design-mode sample.
                Dim originalValue As Integer? = ItemModel.BlockSchoolBilledPupils
                ' Notifications are raised only when ChangePropertyValue returns True. _Visible is
                ' raised along with the value because in Normal view mode visibility depends on
                ' whether the count is zero.
                If ChangePropertyValue(ItemModel.BlockSchoolBilledPupils, value, "BlockSchoolBilledPupils") Then
                    RaisePropertyChanged("BlockSchoolBilledPupils")
                    RaisePropertyChanged("BlockSchoolBilledPupils_Visible")
                End If
                ' These flagging steps run whatever ChangePropertyValue returned, so assigning the
                ' value the field already holds still marks the model, the item and, if attached,
                ' the collection as modified.
                ItemModel.MarkAsModified()
                ' The collection is flagged only when this row was constructed with Attach True,
                ' the same condition under which the constructor added it to VmList; a detached
                ' row flags only itself and its model.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Receives the field name and the pre-change value. For example, changing the
                ' count from 4 to 6 reports "BlockSchoolBilledPupils" with 4, and filling a
                ' previously empty field reports Nothing.
                PropertyModified("BlockSchoolBilledPupils", originalValue)
            End If
        End Set
    End Property
    Public ReadOnly Property BlockSchoolBilledPupils_Label() As String
        Get
            Dim UserLabelDsc = ""
            ' When UserGetLabelDsc returns True, UserLabelDsc is returned as it stands after the
            ' call. Otherwise the language lookup gets the field key plus a spaced-out English
            ' wording as its second argument.
            If Not UserGetLabelDsc("BlockSchoolBilledPupils", UserLabelDsc) Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("BlockSchoolBilledPupils", "Block School Billed Pupils")
            End If
            Return UserLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Checked means the count holds any value, zero included, so a stored 0 reads as checked even
    ''' though Normal view mode hides that field.
    ''' </summary>
    Public Property BlockSchoolBilledPupils_IsChecked() As Boolean
        Get
            Return BlockSchoolBilledPupils.HasValue
        End Get
        Set(value As Boolean)
            ' The previous checked state is taken before any clearing, so PropertyModified reports
            ' True when a stored count is being cleared.
            Dim originalValue As Boolean = BlockSchoolBilledPupils.HasValue
            ' The setter only ever clears: False empties the count through the value setter, with
            ' its flagging, while True leaves the value untouched. Example: with 3 stored, False
            ' clears it and the getter then reads False. Setting True afterwards still reads False
            ' until a number is entered.
            If value = False Then BlockSchoolBilledPupils = Nothing
            ' Both notifications are raised on every assignment, even when nothing changed, so a
            ' bound checkbox that the user ticked snaps back to the HasValue state.
            RaisePropertyChanged("BlockSchoolBilledPupils_IsChecked")
            RaisePropertyChanged("BlockSchoolBilledPupils_Visible")
            PropertyModified("BlockSchoolBilledPupils_IsChecked", originalValue)
        End Set
    End Property
    ''' <summary>
    ''' The access level decides first: NoAccess hides, ReadOnly shows, and FullAccess defers to the
    ''' view mode. Any other access value hides the field.
    ''' </summary>
    Public ReadOnly Property BlockSchoolBilledPupils_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BlockSchoolBilledPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' The comparison is on a nullable Integer, so an empty count gives
                            ' Nothing, which If treats as False, and the field stays visible. With
                            ' full access in Normal mode, 0 is hidden, while Nothing and 12 are
                            ' shown.
                            If BlockSchoolBilledPupils = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside Normal view mode, a field with full access is shown whatever its
                        ' value, zero included.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User-defined text wins. When UserDefinedToolTip returns an empty string or Nothing, both of
    ''' which equal "" in a Visual Basic string comparison, the fixed prompt with the raw field name
    ''' is used.
    ''' </summary>
    Public ReadOnly Property BlockSchoolBilledPupils_ToolTip() As String
        Get
            Dim UserModalToolTip = UserDefinedToolTip("BlockSchoolBilledPupils")
            If UserModalToolTip = "" Then
                UserModalToolTip = "Enter BlockSchoolBilledPupils"
            End If
            Return UserModalToolTip
        End Get
    End Property

    ''' <summary>
    ''' DurationMins repeats the BlockSchoolBilledPupils pattern against the model's DurationMins
    ''' field: design-mode sample, silent drop without a model, unconditional flagging and
    ''' zero-hiding all apply the same way.
    ''' </summary>
    <VSEditor("", "DurationMins")>
    Public Property DurationMins() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                If ItemModel.DurationMins.HasValue Then
                    Return ItemModel.DurationMins
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer?)
            If ItemModel IsNot Nothing Then
                Dim originalValue As Integer? = ItemModel.DurationMins
                ' The string passed here, to RaisePropertyChanged and to PropertyModified must
                ' match the property name, because change notifications reach bindings by that
                ' name.
                If ChangePropertyValue(ItemModel.DurationMins, value, "DurationMins") Then
                    RaisePropertyChanged("DurationMins")
                    RaisePropertyChanged("DurationMins_Visible")
                End If
                ItemModel.MarkAsModified()
                ' Setting Modified on the collection as well as on the row lets a caller holding
                ' only the collection see that one of its rows was edited.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DurationMins", originalValue)
            End If
        End Set
    End Property
    Public ReadOnly Property DurationMins_Label() As String
        Get
            Dim UserLabelDsc = ""
            ' Label, visibility and tooltip lookups all use the field name as their key, so a
            ' user-level override for "DurationMins" affects only this column.
            If Not UserGetLabelDsc("DurationMins", UserLabelDsc) Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("DurationMins", "Duration Mins")
            End If
            Return UserLabelDsc
        End Get
    End Property
    Public Property DurationMins_IsChecked() As Boolean
        Get
            Return DurationMins.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = DurationMins.HasValue
            ' Unchecking goes through the DurationMins setter. With a model present, that setter
            ' raises DurationMins and DurationMins_Visible and flags the row. Without a model
            ' nothing is cleared, but the checkbox notifications and PropertyModified below still
            ' run.
            If value = False Then DurationMins = Nothing
            RaisePropertyChanged("DurationMins_IsChecked")
            RaisePropertyChanged("DurationMins_Visible")
            PropertyModified("DurationMins_IsChecked", originalValue)
        End Set
    End Property
    Public ReadOnly Property DurationMins_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DurationMins")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' With full access in Normal view mode, a DurationMins of 0 hides the
                            ' field, while 45 or an empty value keeps it shown.
                            If DurationMins = 0 Then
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

    Public ReadOnly Property DurationMins_ToolTip() As String
        Get
            Dim UserModalToolTip = UserDefinedToolTip("DurationMins")
            ' Only an empty result triggers the fallback; any non-empty user tooltip, even
            ' whitespace, is returned unchanged.
            If UserModalToolTip = "" Then
                UserModalToolTip = "Enter DurationMins"
            End If
            Return UserModalToolTip
        End Get
    End Property

    <VSEditor("", "Lessons")>
    Public Property Lessons() As Integer?
        Get
            ' Because the design-mode sample is 1 rather than Nothing or 0, Lessons_IsChecked
            ' reads True in the designer and the zero rule in Lessons_Visible never hides it
            ' there.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                If ItemModel.Lessons.HasValue Then
                    Return ItemModel.Lessons
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer?)
            If ItemModel IsNot Nothing Then
                Dim originalValue As Integer? = ItemModel.Lessons
                ' A reassignment that ChangePropertyValue rejects raises no Lessons or
                ' Lessons_Visible notification, yet PropertyModified still records it with the
                ' unchanged old value.
                If ChangePropertyValue(ItemModel.Lessons, value, "Lessons") Then
                    RaisePropertyChanged("Lessons")
                    RaisePropertyChanged("Lessons_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Lessons", originalValue)
            End If
        End Set
    End Property
    Public ReadOnly Property Lessons_Label() As String
        Get
            Dim UserLabelDsc = ""
            If Not UserGetLabelDsc("Lessons", UserLabelDsc) Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("Lessons", "Lessons")
            End If
            Return UserLabelDsc
        End Get
    End Property
    Public Property Lessons_IsChecked() As Boolean
        Get
            Return Lessons.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Lessons.HasValue
            ' Setting Lessons_IsChecked to True while Lessons is empty keeps it empty, so the
            ' getter returns False straight afterwards; only a value entered through Lessons makes
            ' it checked.
            If value = False Then Lessons = Nothing
            RaisePropertyChanged("Lessons_IsChecked")
            RaisePropertyChanged("Lessons_Visible")
            PropertyModified("Lessons_IsChecked", originalValue)
        End Set
    End Property
    Public ReadOnly Property Lessons_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Lessons")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Example in Normal mode with full access: Lessons 0 is hidden,
                            ' Lessons 1 or an empty Lessons is shown.
                            If Lessons = 0 Then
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

    Public ReadOnly Property Lessons_ToolTip() As String
        Get
            Dim UserModalToolTip = UserDefinedToolTip("Lessons")
            If UserModalToolTip = "" Then
                UserModalToolTip = "Enter Lessons"
            End If
            Return UserModalToolTip
        End Get
    End Property

    ''' <summary>
    ''' ParentManagedPupils follows the same value, label, checkbox, visibility and tooltip pattern
    ''' as the other nullable counts, keyed by "ParentManagedPupils".
    ''' </summary>
    <VSEditor("", "ParentManagedPupils")>
    Public Property ParentManagedPupils() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                If ItemModel.ParentManagedPupils.HasValue Then
                    Return ItemModel.ParentManagedPupils
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer?)
            If ItemModel IsNot Nothing Then
                Dim originalValue As Integer? = ItemModel.ParentManagedPupils
                If ChangePropertyValue(ItemModel.ParentManagedPupils, value, "ParentManagedPupils") Then
                    RaisePropertyChanged("ParentManagedPupils")
                    RaisePropertyChanged("ParentManagedPupils_Visible")
                End If
                ItemModel.MarkAsModified()
                ' The collection flag is only ever set to True here; nothing in this row resets
                ' it.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ParentManagedPupils", originalValue)
            End If
        End Set
    End Property
    Public ReadOnly Property ParentManagedPupils_Label() As String
        Get
            Dim UserLabelDsc = ""
            If Not UserGetLabelDsc("ParentManagedPupils", UserLabelDsc) Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("ParentManagedPupils", "Parent Managed Pupils")
            End If
            Return UserLabelDsc
        End Get
    End Property
    Public Property ParentManagedPupils_IsChecked() As Boolean
        Get
            Return ParentManagedPupils.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = ParentManagedPupils.HasValue
            ' Clearing calls the full ParentManagedPupils setter, so PropertyModified runs twice:
            ' once for the value with its old number and once for the checkbox with its old
            ' checked state.
            If value = False Then ParentManagedPupils = Nothing
            RaisePropertyChanged("ParentManagedPupils_IsChecked")
            RaisePropertyChanged("ParentManagedPupils_Visible")
            PropertyModified("ParentManagedPupils_IsChecked", originalValue)
        End Set
    End Property
    Public ReadOnly Property ParentManagedPupils_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ParentManagedPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A row whose ParentManagedPupils is exactly 0 is hidden in Normal
                            ' mode even for a user with full access, yet still shown to a
                            ' read-only user.
                            If ParentManagedPupils = 0 Then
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

    Public ReadOnly Property ParentManagedPupils_ToolTip() As String
        Get
            Dim UserModalToolTip = UserDefinedToolTip("ParentManagedPupils")
            If UserModalToolTip = "" Then
                UserModalToolTip = "Enter ParentManagedPupils"
            End If
            Return UserModalToolTip
        End Get
    End Property

    ''' <summary>
    ''' SchoolManagedPupils follows the same pattern, keyed by "SchoolManagedPupils".
    ''' </summary>
    <VSEditor("", "SchoolManagedPupils")>
    Public Property SchoolManagedPupils() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                If ItemModel.SchoolManagedPupils.HasValue Then
                    Return ItemModel.SchoolManagedPupils
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer?)
            If ItemModel IsNot Nothing Then
                Dim originalValue As Integer? = ItemModel.SchoolManagedPupils
                ' On a real change from 7 to Nothing, both SchoolManagedPupils and
                ' SchoolManagedPupils_Visible are raised, and the field stays visible in Normal
                ' mode because an empty value is not hidden.
                If ChangePropertyValue(ItemModel.SchoolManagedPupils, value, "SchoolManagedPupils") Then
                    RaisePropertyChanged("SchoolManagedPupils")
                    RaisePropertyChanged("SchoolManagedPupils_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SchoolManagedPupils", originalValue)
            End If
        End Set
    End Property
    Public ReadOnly Property SchoolManagedPupils_Label() As String
        Get
            Dim UserLabelDsc = ""
            If Not UserGetLabelDsc("SchoolManagedPupils", UserLabelDsc) Then
                ' The second argument to GetLanguageString is the spaced wording "School Managed
                ' Pupils"; the key stays the unspaced field name.
                UserLabelDsc = XperiosLanguage.GetLanguageString("SchoolManagedPupils", "School Managed Pupils")
            End If
            Return UserLabelDsc
        End Get
    End Property
    Public Property SchoolManagedPupils_IsChecked() As Boolean
        Get
            Return SchoolManagedPupils.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = SchoolManagedPupils.HasValue
            ' Only a False assignment changes data; True merely re-raises the notifications and
            ' records the unchanged checked state.
            If value = False Then SchoolManagedPupils = Nothing
            RaisePropertyChanged("SchoolManagedPupils_IsChecked")
            RaisePropertyChanged("SchoolManagedPupils_Visible")
            PropertyModified("SchoolManagedPupils_IsChecked", originalValue)
        End Set
    End Property
    Public ReadOnly Property SchoolManagedPupils_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolManagedPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' ReadOnly access shows the field before the view mode is consulted,
                            ' so the zero rule applies only to full-access users.
                            If SchoolManagedPupils = 0 Then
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

    Public ReadOnly Property SchoolManagedPupils_ToolTip() As String
        Get
            Dim UserModalToolTip = UserDefinedToolTip("SchoolManagedPupils")
            If UserModalToolTip = "" Then
                UserModalToolTip = "Enter SchoolManagedPupils"
            End If
            Return UserModalToolTip
        End Get
    End Property

    ''' <summary>
    ''' ServiceTypeCategory is a non-nullable Byte, so it has no checkbox companion and its setter
    ''' raises no visibility notification; its visibility does not depend on the value.
    ''' </summary>
    <VSEditor("#tmpExtract", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory() As Byte
        Get
            ' The design-mode sample is the Byte 1.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeCategory
            Else
                ' Returning Nothing from a Byte property yields 0, so a missing model and a stored
                ' category of 0 read the same.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Byte)
            If ItemModel IsNot Nothing Then
                Dim originalValue As Byte = ItemModel.ServiceTypeCategory
                ' Only ServiceTypeCategory itself is raised on change, since
                ' ServiceTypeCategory_Visible ignores the value.
                If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                    RaisePropertyChanged("ServiceTypeCategory")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ServiceTypeCategory", originalValue)
            End If
        End Set
    End Property
    Public ReadOnly Property ServiceTypeCategory_Label() As String
        Get
            Dim UserLabelDsc = ""
            If Not UserGetLabelDsc("ServiceTypeCategory", UserLabelDsc) Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return UserLabelDsc
        End Get
    End Property
    Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    ' Both view-mode branches return True, so with full access the category is
                    ' shown in every mode, even when it is 0.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip() As String
        Get
            Dim UserModalToolTip = UserDefinedToolTip("ServiceTypeCategory")
            If UserModalToolTip = "" Then
                ' As with the counts, the fallback tooltip uses the raw field name rather than the
                ' localised label.
                UserModalToolTip = "Enter ServiceTypeCategory"
            End If
            Return UserModalToolTip
        End Get
    End Property

    ''' <summary>
    ''' TutorManagedPupils follows the same nullable-count pattern, keyed by "TutorManagedPupils".
    ''' </summary>
    <VSEditor("", "TutorManagedPupils")>
    Public Property TutorManagedPupils() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                If ItemModel.TutorManagedPupils.HasValue Then
                    Return ItemModel.TutorManagedPupils
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer?)
            If ItemModel IsNot Nothing Then
                Dim originalValue As Integer? = ItemModel.TutorManagedPupils
                ' The model field is handed to ChangePropertyValue together with the new value;
                ' whether it was replaced is judged only by that call's Boolean result.
                If ChangePropertyValue(ItemModel.TutorManagedPupils, value, "TutorManagedPupils") Then
                    RaisePropertyChanged("TutorManagedPupils")
                    RaisePropertyChanged("TutorManagedPupils_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("TutorManagedPupils", originalValue)
            End If
        End Set
    End Property
    Public ReadOnly Property TutorManagedPupils_Label() As String
        Get
            Dim UserLabelDsc = ""
            If Not UserGetLabelDsc("TutorManagedPupils", UserLabelDsc) Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("TutorManagedPupils", "Tutor Managed Pupils")
            End If
            Return UserLabelDsc
        End Get
    End Property
    Public Property TutorManagedPupils_IsChecked() As Boolean
        Get
            Return TutorManagedPupils.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = TutorManagedPupils.HasValue
            ' With no model present, the value setter does nothing, so unchecking leaves
            ' TutorManagedPupils as it was while still raising the checkbox notifications.
            If value = False Then TutorManagedPupils = Nothing
            RaisePropertyChanged("TutorManagedPupils_IsChecked")
            RaisePropertyChanged("TutorManagedPupils_Visible")
            PropertyModified("TutorManagedPupils_IsChecked", originalValue)
        End Set
    End Property
    Public ReadOnly Property TutorManagedPupils_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TutorManagedPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Example with full access in Normal mode: 0 tutors hides the field,
                            ' while 5 or an empty value shows it.
                            If TutorManagedPupils = 0 Then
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

    Public ReadOnly Property TutorManagedPupils_ToolTip() As String
        Get
            Dim UserModalToolTip = UserDefinedToolTip("TutorManagedPupils")
            If UserModalToolTip = "" Then
                UserModalToolTip = "Enter TutorManagedPupils"
            End If
            Return UserModalToolTip
        End Get
    End Property

#End Region

#End Region

#Region "Constructors and destructors"

    ''' <summary>
    ''' Both parent lookups delegate to the owning collection and return Nothing when there is none,
    ''' as for a row built in design mode.
    ''' </summary>
    Public Overrides ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Gives the container view model the same null handling as ParentUpdateableViewModel,
    ''' answering from the collection's own link.
    ''' </summary>
    Public Overrides ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Attach controls both registration and flagging. True adds the row to the collection's VmList
    ''' and lets later edits set the collection's Modified flag. False keeps the parent link for
    ''' lookups but leaves the list and its flag alone.
    ''' </summary>
    Public Sub New(ParentCollection As TuitionApplicant_SelectSchoolTuitionStatsViewModelCollection, Attach As Boolean)
        ' In design mode the collection argument is neither stored nor added to, so
        ' ParentCollection stays Nothing and Attached is not assigned here.
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            Attached = Attach
            ' The row is added through Me.ParentCollection, which reads the link just stored, so
            ' Attach True requires a collection that is not Nothing.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc, the parent link and the attach state are all set before InitialiseViewModel
        ' and DefineMenuToolBar run, so both calls see them in place.
        ItemTypeDsc = "TuitionApplicant_SelectSchoolTuitionStatss"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Each read builds a fresh row over an empty model and a new empty collection. When read in
    ''' design mode, the constructor skips linking, so the row keeps no reference to that
    ''' collection.
    ''' </summary>
    Public Shared ReadOnly Property TuitionApplicant_SelectSchoolTuitionStatsViewModel_DesignMode As TuitionApplicant_SelectSchoolTuitionStatsViewModel
        Get
            Dim Vm = New TuitionApplicant_SelectSchoolTuitionStatsViewModel(New TuitionApplicant_SelectSchoolTuitionStatsViewModelCollection, True)
            Dim tmpModel = New TuitionApplicant_SelectSchoolTuitionStatsModel
            ' The model is assigned through ItemModelBase directly, so none of the value setters'
            ' modification flagging runs while the sample row is prepared.
            Vm.ItemModelBase = tmpModel
            Return Vm
        End Get
    End Property

#End Region

End Class
