' Exposes a teacher record's payroll codes, lookup references, biography text, role flags and
' check date to a bound view. Each field is a value property with companion label, visibility and
' tooltip properties, and optional fields also get a checkbox property. Reads come from the loaded
' item model and fall back to the LK teacher view model when no item is loaded; design mode gets
' placeholder values. Writes go through ChangePropertyValue, raise change notifications keyed by
' the field's enum name, and record an undo entry through PropertyModified even when no change was
' reported. The checkbox properties derive their state from whether the value is set and write
' back through the value properties, so the two stay in step.
Imports Tortenix.Models.ConstantsEnumsStructures.TeacherConstantsEnumsStructures
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models
Imports Tortenix.Core

Partial Public Class TeacherViewModel
    Inherits RecordCardBaseViewModel(Of TeacherModel)
    Implements IContactTypeViewModel

#Region "Properties"

''' <summary>
''' Visibility resolves in order: a user-level hide or show from UserCodeCheckVisibility wins
''' outright; with no override the field shows, except in View mode where a blank BackPayCode hides
''' it. For example, with no override and an empty code, View mode gives False while any other view
''' mode gives True.
''' </summary>
Public ReadOnly Property BackPayCode_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(TeacherPropertyEnum.BackPayCode.ToString)
            Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                Return True
            Case Else
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    If BackPayCode = "" Then Return False
                End If
                Return True
        End Select
        Return False
    End Get
End Property
''' <summary>
''' Prefers a user-defined tooltip keyed by the field's enum name; an empty result falls back to the
''' fixed English prompt.
''' </summary>
Public ReadOnly Property BackPayCode_ToolTip As String
    Get
        Dim _ToolTip As String = UserDefinedToolTip(TeacherPropertyEnum.BackPayCode.ToString)
        If _ToolTip = "" Then _ToolTip = "Enter BackPayCode"
        Return _ToolTip
    End Get
End Property

''' <summary>
''' Read order: design mode gets a placeholder string; otherwise the loaded ItemModel supplies the
''' value, and only when no item is loaded does the LK teacher view model answer, keyed by the enum
''' name; with neither, the result is Nothing.
''' </summary>
<VSEditor("tblTeacher", "SickPayCode", MaxLength:=10)>
Property SickPayCode As String
    Get
        'Check for Design Mode
        If Not Bootstrapper.isDesignMode Then
            'Handle Read of Item
            If Not IsNothing(ItemModel) Then
                'Return Value
                Return ItemModel.SickPayCode
            Else
                ' The lookup key is the enum member's name, so renaming the TeacherPropertyEnum
                ' member changes which LK value is fetched.
                If Not IsNothing(LKTeacherViewModel) Then
                    'Return Value from LK
                    Return LKTeacherViewModel.GetValue(Of String)(TeacherPropertyEnum.SickPayCode.ToString)
                End If
                Return Nothing
            End If
        Else
            'Return Dummy Value
            Return "(SickPayCode Value)"
        End If
    End Get
    Set(ByVal value As String)
        'Check for Set Definition
        If value Is Nothing Then Return
        'Handle Write of Item
        Dim _OldValue As String = ItemModel.SickPayCode
        ' A Nothing value was dropped above, so this setter can blank the code to an empty string
        ' but never set it to Nothing. ItemModel is read without a check, so a write needs a
        ' loaded item. The change event fires only when ChangePropertyValue reports a change,
        ' while the undo entry below is recorded either way, using the value captured before the
        ' write.
        If ChangePropertyValue(Of String)(ItemModel.SickPayCode, value, TeacherPropertyEnum.SickPayCode.ToString) Then
            'Raise Changed Events
            RaisePropertyChanged(TeacherPropertyEnum.SickPayCode.ToString)

        End If
        'Setup Undo
        PropertyModified(TeacherPropertyEnum.SickPayCode.ToString, _OldValue, True)
    End Set
End Property
''' <summary>
''' UserGetLabelDsc fills sLabel and returns True when a user-defined label exists; otherwise the
''' localised text for the enum key is used, with 'Sick Pay Code' as the default text.
''' </summary>
Public ReadOnly Property SickPayCode_Label As String
    Get
        'Return any User defined Label
        Dim sLabel As String = ""
        If Not UserGetLabelDsc(TeacherPropertyEnum.SickPayCode.ToString, sLabel) Then
            'Default to Loc
            sLabel = EnsembleViewModel.GetTextString(TeacherPropertyEnum.SickPayCode.ToString, "Sick Pay Code")
        End If
        Return sLabel
    End Get
End Property
''' <summary>
''' Same precedence as BackPayCode_Visible: user overrides first, then hidden only in View mode when
''' the code is blank.
''' </summary>
Public ReadOnly Property SickPayCode_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(TeacherPropertyEnum.SickPayCode.ToString)
            Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                Return True
            Case Else
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' Reading SickPayCode here goes through the full getter, so with no item
                    ' loaded the LK value decides visibility.
                    If SickPayCode = "" Then Return False
                End If
                Return True
        End Select
        Return False
    End Get
End Property
''' <summary>
''' A blank user-defined tooltip is treated as absent, so the default prompt appears.
''' </summary>
Public ReadOnly Property SickPayCode_ToolTip As String
    Get
        Dim _ToolTip As String = UserDefinedToolTip(TeacherPropertyEnum.SickPayCode.ToString)
        If _ToolTip = "" Then _ToolTip = "Enter SickPayCode"
        Return _ToolTip
    End Get
End Property

''' <summary>
''' Follows the SickPayCode pattern: a 10-character column, model first, LK fallback, and a
''' placeholder in design mode.
''' </summary>
<VSEditor("tblTeacher", "ExpensesCode", MaxLength:=10)>
Property ExpensesCode As String
    Get
        'Check for Design Mode
        If Not Bootstrapper.isDesignMode Then
            'Handle Read of Item
            If Not IsNothing(ItemModel) Then
                'Return Value
                Return ItemModel.ExpensesCode
            Else
                If Not IsNothing(LKTeacherViewModel) Then
                    'Return Value from LK
                    Return LKTeacherViewModel.GetValue(Of String)(TeacherPropertyEnum.ExpensesCode.ToString)
                End If
                Return Nothing
            End If
        Else
            'Return Dummy Value
            Return "(ExpensesCode Value)"
        End If
    End Get
    Set(ByVal value As String)
        'Check for Set Definition
        If value Is Nothing Then Return
        'Handle Write of Item
        Dim _OldValue As String = ItemModel.ExpensesCode
        ' Same rules as SickPayCode: no event without a reported change, and the undo entry is
        ' recorded once the Nothing guard has been passed.
        If ChangePropertyValue(Of String)(ItemModel.ExpensesCode, value, TeacherPropertyEnum.ExpensesCode.ToString) Then
            'Raise Changed Events
            RaisePropertyChanged(TeacherPropertyEnum.ExpensesCode.ToString)

        End If
        'Setup Undo
        PropertyModified(TeacherPropertyEnum.ExpensesCode.ToString, _OldValue, True)
    End Set
End Property
Public ReadOnly Property ExpensesCode_Label As String
    Get
        'Return any User defined Label
        Dim sLabel As String = ""
        ' Falls back to localised 'Expenses Code' text when no user label is defined.
        If Not UserGetLabelDsc(TeacherPropertyEnum.ExpensesCode.ToString, sLabel) Then
            'Default to Loc
            sLabel = EnsembleViewModel.GetTextString(TeacherPropertyEnum.ExpensesCode.ToString, "Expenses Code")
        End If
        Return sLabel
    End Get
End Property
Public ReadOnly Property ExpensesCode_Visible As Boolean
    Get
        ' A user hide or show override decides first; only the fallback case looks at the view
        ' mode and the value.
        Select Case UserCodeCheckVisibility(TeacherPropertyEnum.ExpensesCode.ToString)
            Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                Return True
            Case Else
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' In View mode a blank expenses code hides the field; edit modes keep it
                    ' visible so a value can be entered.
                    If ExpensesCode = "" Then Return False
                End If
                Return True
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property ExpensesCode_ToolTip As String
    Get
        Dim _ToolTip As String = UserDefinedToolTip(TeacherPropertyEnum.ExpensesCode.ToString)
        If _ToolTip = "" Then _ToolTip = "Enter ExpensesCode"
        Return _ToolTip
    End Get
End Property

''' <summary>
''' Optional reference stored as a nullable Guid, read through the same model-first, LK-fallback
''' path; the design-mode branch returns a fixed parsed Guid.
''' </summary>
<VSEditor("tblTeacher", "Area")>
Property Area As Guid?
    Get
        'Check for Design Mode
        If Not Bootstrapper.isDesignMode Then
            'Handle Read of Item
            If Not IsNothing(ItemModel) Then
                'Return Value
                If ItemModel.Area.HasValue Then Return ItemModel.Area
                ' Reached when the model holds no Area, so the result matches ItemModel.Area in
                ' both cases.
                Return Nothing
            Else
                If Not IsNothing(LKTeacherViewModel) Then
                    'Return Value from LK
                    Return LKTeacherViewModel.GetValue(Of Guid?)(TeacherPropertyEnum.Area.ToString)
                End If
                Return Nothing
            End If
        Else
            'Return Dummy Value
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
    End Get
    Set(ByVal value As Guid?)
        'Handle Write of Item
        Dim _OldValue As Guid? = ItemModel.Area
        ' Unlike the string setters there is no Nothing guard: assigning Nothing clears the
        ' reference, which is how Area_IsChecked unchecks the field. ItemModel must be loaded
        ' before writing.
        If ChangePropertyValue(Of Guid?)(ItemModel.Area, value, TeacherPropertyEnum.Area.ToString) Then
            'Raise Changed Events
            RaisePropertyChanged(TeacherPropertyEnum.Area.ToString)

        End If
        'Setup Undo
        PropertyModified(TeacherPropertyEnum.Area.ToString, _OldValue, True)
    End Set
End Property
Public ReadOnly Property Area_Label As String
    Get
        'Return any User defined Label
        Dim sLabel As String = ""
        ' A user-defined label takes precedence over the localised 'Area' text.
        If Not UserGetLabelDsc(TeacherPropertyEnum.Area.ToString, sLabel) Then
            'Default to Loc
            sLabel = EnsembleViewModel.GetTextString(TeacherPropertyEnum.Area.ToString, "Area")
        End If
        Return sLabel
    End Get
End Property
''' <summary>
''' Checked state is derived from Area.HasValue rather than stored, so it cannot disagree with the
''' value.
''' </summary>
Property Area_IsChecked As Boolean
    Get
        Return Area.HasValue
    End Get
    Set(ByVal value As Boolean)
        ' The previous checked state is captured before any change so the undo entry at the end
        ' can restore it.
        Dim _oldValue As Boolean = Area.HasValue
        If Not value Then
            ' Unchecking clears the value through the Area setter, which raises its own change
            ' event and undo entry in addition to the IsChecked entry below.
            Area = Nothing
        Else
            'Select Default or First entry in list
            If AvailableAreaLK.Count = 0 Then
                'None defined, display Error and Exit
                BaseViewModel.DisplayMessage("Select " & Area_Label, "No 'Areas' found. Please close this form and define at least one 'Area' in order to select this option")
            Else
                'Select First
                Area_AreaLK = AvailableAreaLK.Item(0)
                ' Checking selects the first entry of AvailableAreaLK through Area_AreaLK and
                ' announces that property by name. With an empty list only a message is shown and
                ' Area stays Nothing, so a view re-reading Area_IsChecked after the notifications
                ' below gets False.
                RaisePropertyChanged("Area_AreaLK")
            End If
        End If
        ' These notifications and the undo entry run on every set, including the empty-list case
        ' where nothing changed. Enum ToString gives member names, so the names built here are
        ' 'Area_IsChecked' and 'Area_Visible', matching properties of this class.
        RaisePropertyChanged(TeacherPropertyEnum.Area.ToString & "_" & TortenixViewModelProperties.IsChecked.ToString)
        RaisePropertyChanged(TeacherPropertyEnum.Area.ToString & "_" & TortenixViewModelProperties.Visible.ToString)
        ' The undo key is 'Area_IsChecked' with the old Boolean, kept separate from the entry the
        ' Area setter records for the Guid.
        PropertyModified(TeacherPropertyEnum.Area.ToString & "_" & TortenixViewModelProperties.IsChecked.ToString, _oldValue, True)
    End Set
End Property
''' <summary>
''' Hidden in View mode when no Area is selected; user overrides still take precedence.
''' </summary>
Public ReadOnly Property Area_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(TeacherPropertyEnum.Area.ToString)
            Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                Return True
            Case Else
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    If Area.HasValue = False Then Return False
                End If
                Return True
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property Area_ToolTip As String
    Get
        ' Tooltip lookup uses the same enum key as the label and visibility lookups.
        Dim _ToolTip As String = UserDefinedToolTip(TeacherPropertyEnum.Area.ToString)
        If _ToolTip = "" Then _ToolTip = "Enter Area"
        Return _ToolTip
    End Get
End Property

''' <summary>
''' Same nullable reference pattern as Area, stored in ItemModel.Faculty.
''' </summary>
<VSEditor("tblTeacher", "Faculty")>
Property Faculty As Guid?
    Get
        'Check for Design Mode
        If Not Bootstrapper.isDesignMode Then
            'Handle Read of Item
            If Not IsNothing(ItemModel) Then
                'Return Value
                If ItemModel.Faculty.HasValue Then Return ItemModel.Faculty
                Return Nothing
            Else
                If Not IsNothing(LKTeacherViewModel) Then
                    'Return Value from LK
                    Return LKTeacherViewModel.GetValue(Of Guid?)(TeacherPropertyEnum.Faculty.ToString)
                End If
                Return Nothing
            End If
        Else
            'Return Dummy Value
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
    End Get
    Set(ByVal value As Guid?)
        'Handle Write of Item
        Dim _OldValue As Guid? = ItemModel.Faculty
        ' Assigning Nothing here is how Faculty_IsChecked clears the field; the undo entry keeps
        ' the previous Guid.
        If ChangePropertyValue(Of Guid?)(ItemModel.Faculty, value, TeacherPropertyEnum.Faculty.ToString) Then
            'Raise Changed Events
            RaisePropertyChanged(TeacherPropertyEnum.Faculty.ToString)

        End If
        'Setup Undo
        PropertyModified(TeacherPropertyEnum.Faculty.ToString, _OldValue, True)
    End Set
End Property
Public ReadOnly Property Faculty_Label As String
    Get
        'Return any User defined Label
        Dim sLabel As String = ""
        If Not UserGetLabelDsc(TeacherPropertyEnum.Faculty.ToString, sLabel) Then
            'Default to Loc
            sLabel = EnsembleViewModel.GetTextString(TeacherPropertyEnum.Faculty.ToString, "Faculty")
        End If
        Return sLabel
    End Get
End Property
''' <summary>
''' Mirrors Area_IsChecked: state comes from Faculty.HasValue, unchecking clears it through the
''' Faculty setter, and checking fills it from AvailableFacultyLK.
''' </summary>
Property Faculty_IsChecked As Boolean
    Get
        Return Faculty.HasValue
    End Get
    Set(ByVal value As Boolean)
        Dim _oldValue As Boolean = Faculty.HasValue
        If Not value Then
            Faculty = Nothing
        Else
            'Select Default or First entry in list
            If AvailableFacultyLK.Count = 0 Then
                'None defined, display Error and Exit
                BaseViewModel.DisplayMessage("Select " & Faculty_Label, "No 'Facultys' found. Please close this form and define at least one 'Faculty' in order to select this option")
            Else
                'Select First
                Faculty_FacultyLK = AvailableFacultyLK.Item(0)
                ' With an empty AvailableFacultyLK only the message appears and Faculty remains
                ' unset, so the checkbox reads False again.
                RaisePropertyChanged("Faculty_FacultyLK")
            End If
        End If
        ' Raised on every set, so 'Faculty_IsChecked' and 'Faculty_Visible' refresh even when
        ' checking failed for lack of entries.
        RaisePropertyChanged(TeacherPropertyEnum.Faculty.ToString & "_" & TortenixViewModelProperties.IsChecked.ToString)
        RaisePropertyChanged(TeacherPropertyEnum.Faculty.ToString & "_" & TortenixViewModelProperties.Visible.ToString)
        PropertyModified(TeacherPropertyEnum.Faculty.ToString & "_" & TortenixViewModelProperties.IsChecked.ToString, _oldValue, True)
    End Set
End Property
Public ReadOnly Property Faculty_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(TeacherPropertyEnum.Faculty.ToString)
            Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                Return True
            Case Else
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' In View mode an unset Faculty hides the field unless a user override shows
                    ' it.
                    If Faculty.HasValue = False Then Return False
                End If
                Return True
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property Faculty_ToolTip As String
    Get
        Dim _ToolTip As String = UserDefinedToolTip(TeacherPropertyEnum.Faculty.ToString)
        If _ToolTip = "" Then _ToolTip = "Enter Faculty"
        Return _ToolTip
    End Get
End Property

''' <summary>
''' Same nullable reference pattern as Area, stored in ItemModel.TeacherContract.
''' </summary>
<VSEditor("tblTeacher", "TeacherContract")>
Property TeacherContract As Guid?
    Get
        'Check for Design Mode
        If Not Bootstrapper.isDesignMode Then
            'Handle Read of Item
            If Not IsNothing(ItemModel) Then
                'Return Value
                If ItemModel.TeacherContract.HasValue Then Return ItemModel.TeacherContract
                Return Nothing
            Else
                If Not IsNothing(LKTeacherViewModel) Then
                    'Return Value from LK
                    Return LKTeacherViewModel.GetValue(Of Guid?)(TeacherPropertyEnum.TeacherContract.ToString)
                End If
                Return Nothing
            End If
        Else
            'Return Dummy Value
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
    End Get
    Set(ByVal value As Guid?)
        'Handle Write of Item
        Dim _OldValue As Guid? = ItemModel.TeacherContract
        ' No Nothing guard, so TeacherContract_IsChecked can clear the contract by assigning
        ' Nothing.
        If ChangePropertyValue(Of Guid?)(ItemModel.TeacherContract, value, TeacherPropertyEnum.TeacherContract.ToString) Then
            'Raise Changed Events
            RaisePropertyChanged(TeacherPropertyEnum.TeacherContract.ToString)

        End If
        'Setup Undo
        PropertyModified(TeacherPropertyEnum.TeacherContract.ToString, _OldValue, True)
    End Set
End Property
Public ReadOnly Property TeacherContract_Label As String
    Get
        'Return any User defined Label
        Dim sLabel As String = ""
        If Not UserGetLabelDsc(TeacherPropertyEnum.TeacherContract.ToString, sLabel) Then
            'Default to Loc
            sLabel = EnsembleViewModel.GetTextString(TeacherPropertyEnum.TeacherContract.ToString, "Teacher Contract")
        End If
        Return sLabel
    End Get
End Property
''' <summary>
''' State is TeacherContract.HasValue; checking picks the first entry of AvailableTeacherContractLK
''' through TeacherContract_TeacherContractLK, and unchecking clears the value through the
''' TeacherContract setter.
''' </summary>
Property TeacherContract_IsChecked As Boolean
    Get
        Return TeacherContract.HasValue
    End Get
    Set(ByVal value As Boolean)
        Dim _oldValue As Boolean = TeacherContract.HasValue
        If Not value Then
            TeacherContract = Nothing
        Else
            'Select Default or First entry in list
            If AvailableTeacherContractLK.Count = 0 Then
                'None defined, display Error and Exit
                BaseViewModel.DisplayMessage("Select " & TeacherContract_Label, "No 'Teacher Contracts' found. Please close this form and define at least one 'Teacher Contract' in order to select this option")
            Else
                'Select First
                TeacherContract_TeacherContractLK = AvailableTeacherContractLK.Item(0)
                ' Reached only when the contract list has entries; otherwise the message above is
                ' the only effect besides the notifications below.
                RaisePropertyChanged("TeacherContract_TeacherContractLK")
            End If
        End If
        RaisePropertyChanged(TeacherPropertyEnum.TeacherContract.ToString & "_" & TortenixViewModelProperties.IsChecked.ToString)
        RaisePropertyChanged(TeacherPropertyEnum.TeacherContract.ToString & "_" & TortenixViewModelProperties.Visible.ToString)
        ' Undo key is 'TeacherContract_IsChecked', recorded even when checking found no contracts.
        PropertyModified(TeacherPropertyEnum.TeacherContract.ToString & "_" & TortenixViewModelProperties.IsChecked.ToString, _oldValue, True)
    End Set
End Property
Public ReadOnly Property TeacherContract_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(TeacherPropertyEnum.TeacherContract.ToString)
            Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                Return True
            Case Else
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' An unset contract hides the field in View mode; edit modes keep it visible.
                    If TeacherContract.HasValue = False Then Return False
                End If
                Return True
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property TeacherContract_ToolTip As String
    Get
        Dim _ToolTip As String = UserDefinedToolTip(TeacherPropertyEnum.TeacherContract.ToString)
        If _ToolTip = "" Then _ToolTip = "Enter TeacherContract"
        Return _ToolTip
    End Get
End Property

''' <summary>
''' A line manager is held as a reference to another teacher, so the checkbox below draws its
''' default from AvailableTeacherLK rather than a list of its own.
''' </summary>
<VSEditor("tblTeacher", "LineManager")>
Property LineManager As Guid?
    Get
        'Check for Design Mode
        If Not Bootstrapper.isDesignMode Then
            'Handle Read of Item
            If Not IsNothing(ItemModel) Then
                'Return Value
                If ItemModel.LineManager.HasValue Then Return ItemModel.LineManager
                Return Nothing
            Else
                If Not IsNothing(LKTeacherViewModel) Then
                    'Return Value from LK
                    Return LKTeacherViewModel.GetValue(Of Guid?)(TeacherPropertyEnum.LineManager.ToString)
                End If
                Return Nothing
            End If
        Else
            'Return Dummy Value
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
    End Get
    Set(ByVal value As Guid?)
        'Handle Write of Item
        Dim _OldValue As Guid? = ItemModel.LineManager
        ' Clearing to Nothing is allowed and is the path taken when LineManager_IsChecked is set
        ' to False.
        If ChangePropertyValue(Of Guid?)(ItemModel.LineManager, value, TeacherPropertyEnum.LineManager.ToString) Then
            'Raise Changed Events
            RaisePropertyChanged(TeacherPropertyEnum.LineManager.ToString)

        End If
        'Setup Undo
        PropertyModified(TeacherPropertyEnum.LineManager.ToString, _OldValue, True)
    End Set
End Property
Public ReadOnly Property LineManager_Label As String
    Get
        'Return any User defined Label
        Dim sLabel As String = ""
        If Not UserGetLabelDsc(TeacherPropertyEnum.LineManager.ToString, sLabel) Then
            'Default to Loc
            sLabel = EnsembleViewModel.GetTextString(TeacherPropertyEnum.LineManager.ToString, "Line Manager")
        End If
        Return sLabel
    End Get
End Property
''' <summary>
''' Follows the lookup checkbox pattern, with LineManager_TeacherLK receiving the first entry of
''' AvailableTeacherLK when the box is checked.
''' </summary>
Property LineManager_IsChecked As Boolean
    Get
        Return LineManager.HasValue
    End Get
    Set(ByVal value As Boolean)
        Dim _oldValue As Boolean = LineManager.HasValue
        If Not value Then
            LineManager = Nothing
        Else
            'Select Default or First entry in list
            If AvailableTeacherLK.Count = 0 Then
                'None defined, display Error and Exit
                BaseViewModel.DisplayMessage("Select " & LineManager_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
            Else
                'Select First
                LineManager_TeacherLK = AvailableTeacherLK.Item(0)
                ' Announces the lookup property by name after the assignment so a bound selector
                ' shows the chosen teacher.
                RaisePropertyChanged("LineManager_TeacherLK")
            End If
        End If
        RaisePropertyChanged(TeacherPropertyEnum.LineManager.ToString & "_" & TortenixViewModelProperties.IsChecked.ToString)
        RaisePropertyChanged(TeacherPropertyEnum.LineManager.ToString & "_" & TortenixViewModelProperties.Visible.ToString)
        ' Undo key is 'LineManager_IsChecked', separate from the Guid entry the LineManager setter
        ' records.
        PropertyModified(TeacherPropertyEnum.LineManager.ToString & "_" & TortenixViewModelProperties.IsChecked.ToString, _oldValue, True)
    End Set
End Property
Public ReadOnly Property LineManager_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(TeacherPropertyEnum.LineManager.ToString)
            Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                Return True
            Case Else
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' An unset line manager hides the field in View mode unless a user override
                    ' says otherwise.
                    If LineManager.HasValue = False Then Return False
                End If
                Return True
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property LineManager_ToolTip As String
    Get
        Dim _ToolTip As String = UserDefinedToolTip(TeacherPropertyEnum.LineManager.ToString)
        If _ToolTip = "" Then _ToolTip = "Enter LineManager"
        Return _ToolTip
    End Get
End Property

''' <summary>
''' Text of up to 10000 characters that is loaded lazily from the model instead of arriving with the
''' other fields.
''' </summary>
<VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
Property BioText As String
    Get
        'Check for Design Mode
        If Not Bootstrapper.isDesignMode Then
            'Handle Read of Item
            If Not IsNothing(ItemModel) Then
                'Return Value
                'If Value has not been read, read value
                If ItemModel.ObjectState <> 2 Then
                    ' Unless ObjectState is 2, the first read calls ReadBioText; BioText_Read
                    ' stops repeat loads and BioText_Reading stops a second load from starting
                    ' while one is already in progress.
                    If Not ItemModel.BioText_Read Then
                        If Not ItemModel.BioText_Reading Then
                            ReadBioText()

                        End If
                    End If
                End If
                ' The model value is returned after any load call, and the LK fallback below
                ' applies only when no item is loaded.
                Return ItemModel.BioText
            Else
                If Not IsNothing(LKTeacherViewModel) Then
                    'Return Value from LK
                    Return LKTeacherViewModel.GetValue(Of String)(TeacherPropertyEnum.BioText.ToString)
                End If
                Return Nothing
            End If
        Else
            'Return Dummy Value
            Return "(BioText Value)"
        End If
    End Get
    Set(ByVal value As String)
        'Check for Set Definition
        If value Is Nothing Then Return
        'Handle Write of Item
        Dim _OldValue As String = ItemModel.BioText
        ' A Nothing value was dropped above, so the text can be blanked but not set to Nothing
        ' through this setter.
        If ChangePropertyValue(Of String)(ItemModel.BioText, value, TeacherPropertyEnum.BioText.ToString) Then
            'Raise Changed Events
            RaisePropertyChanged(TeacherPropertyEnum.BioText.ToString)

        End If
        ' Set on every accepted write, even when ChangePropertyValue reports no change, so
        ' assigning the same text still marks BioText as modified.
        ItemModel.BioText_Modified = True
        'Setup Undo
        PropertyModified(TeacherPropertyEnum.BioText.ToString, _OldValue, True)
    End Set
End Property
Public ReadOnly Property BioText_Label As String
    Get
        'Return any User defined Label
        Dim sLabel As String = ""
        ' A user-defined label takes precedence over the localised 'Bio Text' text.
        If Not UserGetLabelDsc(TeacherPropertyEnum.BioText.ToString, sLabel) Then
            'Default to Loc
            sLabel = EnsembleViewModel.GetTextString(TeacherPropertyEnum.BioText.ToString, "Bio Text")
        End If
        Return sLabel
    End Get
End Property
Public ReadOnly Property BioText_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(TeacherPropertyEnum.BioText.ToString)
            Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                Return True
            Case Else
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' Checking the value goes through the BioText getter, so evaluating visibility
                    ' in View mode can start the lazy load.
                    If BioText = "" Then Return False
                End If
                Return True
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property BioText_ToolTip As String
    Get
        Dim _ToolTip As String = UserDefinedToolTip(TeacherPropertyEnum.BioText.ToString)
        If _ToolTip = "" Then _ToolTip = "Enter BioText"
        Return _ToolTip
    End Get
End Property

''' <summary>
''' Boolean flag: with no item and no LK view model the getter returns False, the same as the
''' design-mode placeholder, so a missing record reads as an unset flag.
''' </summary>
<VSEditor("tblTeacher", "VisionModerator")>
Property VisionModerator As Boolean
    Get
        'Check for Design Mode
        If Not Bootstrapper.isDesignMode Then
            'Handle Read of Item
            If Not IsNothing(ItemModel) Then
                'Return Value
                Return ItemModel.VisionModerator
            Else
                If Not IsNothing(LKTeacherViewModel) Then
                    'Return Value from LK
                    Return LKTeacherViewModel.GetValue(Of Boolean)(TeacherPropertyEnum.VisionModerator.ToString)
                End If
                Return False
            End If
        Else
            'Return Dummy Value
            Return False
        End If
    End Get
    Set(ByVal value As Boolean)
        'Handle Write of Item
        Dim _OldValue As Boolean = ItemModel.VisionModerator
        ' No Nothing guard is needed for a Boolean; the event still depends on ChangePropertyValue
        ' reporting a change, while the undo entry is recorded every time.
        If ChangePropertyValue(Of Boolean)(ItemModel.VisionModerator, value, TeacherPropertyEnum.VisionModerator.ToString) Then
            'Raise Changed Events
            RaisePropertyChanged(TeacherPropertyEnum.VisionModerator.ToString)

        End If
        'Setup Undo
        PropertyModified(TeacherPropertyEnum.VisionModerator.ToString, _OldValue, True)
    End Set
End Property
Public ReadOnly Property VisionModerator_Label As String
    Get
        'Return any User defined Label
        Dim sLabel As String = ""
        If Not UserGetLabelDsc(TeacherPropertyEnum.VisionModerator.ToString, sLabel) Then
            'Default to Loc
            sLabel = EnsembleViewModel.GetTextString(TeacherPropertyEnum.VisionModerator.ToString, "Vision Moderator")
        End If
        Return sLabel
    End Get
End Property
''' <summary>
''' The View-mode branch is empty, so without a user override the flag is visible whether it is True
''' or False; a Boolean has no blank value to hide on.
''' </summary>
Public ReadOnly Property VisionModerator_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(TeacherPropertyEnum.VisionModerator.ToString)
            Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                Return True
            Case Else
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                End If
                Return True
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property VisionModerator_ToolTip As String
    Get
        Dim _ToolTip As String = UserDefinedToolTip(TeacherPropertyEnum.VisionModerator.ToString)
        If _ToolTip = "" Then _ToolTip = "Enter VisionModerator"
        Return _ToolTip
    End Get
End Property

''' <summary>
''' Same Boolean flag pattern as VisionModerator, stored in ItemModel.VisionAdministrator.
''' </summary>
<VSEditor("tblTeacher", "VisionAdministrator")>
Property VisionAdministrator As Boolean
    Get
        'Check for Design Mode
        If Not Bootstrapper.isDesignMode Then
            'Handle Read of Item
            If Not IsNothing(ItemModel) Then
                'Return Value
                Return ItemModel.VisionAdministrator
            Else
                If Not IsNothing(LKTeacherViewModel) Then
                    'Return Value from LK
                    Return LKTeacherViewModel.GetValue(Of Boolean)(TeacherPropertyEnum.VisionAdministrator.ToString)
                End If
                Return False
            End If
        Else
            'Return Dummy Value
            Return False
        End If
    End Get
    Set(ByVal value As Boolean)
        'Handle Write of Item
        Dim _OldValue As Boolean = ItemModel.VisionAdministrator
        ' Notification only on a reported change; undo entry on every write, with the old Boolean.
        If ChangePropertyValue(Of Boolean)(ItemModel.VisionAdministrator, value, TeacherPropertyEnum.VisionAdministrator.ToString) Then
            'Raise Changed Events
            RaisePropertyChanged(TeacherPropertyEnum.VisionAdministrator.ToString)

        End If
        'Setup Undo
        PropertyModified(TeacherPropertyEnum.VisionAdministrator.ToString, _OldValue, True)
    End Set
End Property
Public ReadOnly Property VisionAdministrator_Label As String
    Get
        'Return any User defined Label
        Dim sLabel As String = ""
        If Not UserGetLabelDsc(TeacherPropertyEnum.VisionAdministrator.ToString, sLabel) Then
            'Default to Loc
            sLabel = EnsembleViewModel.GetTextString(TeacherPropertyEnum.VisionAdministrator.ToString, "Vision Administrator")
        End If
        Return sLabel
    End Get
End Property
Public ReadOnly Property VisionAdministrator_Visible As Boolean
    Get
        ' Only a user hide override can hide this flag; every other case returns True.
        Select Case UserCodeCheckVisibility(TeacherPropertyEnum.VisionAdministrator.ToString)
            Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                Return True
            Case Else
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                End If
                Return True
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property VisionAdministrator_ToolTip As String
    Get
        Dim _ToolTip As String = UserDefinedToolTip(TeacherPropertyEnum.VisionAdministrator.ToString)
        If _ToolTip = "" Then _ToolTip = "Enter VisionAdministrator"
        Return _ToolTip
    End Get
End Property


''' <summary>
''' A user-defined formatted value wins; otherwise a set date is formatted day-month-year with the
''' current UI culture's month abbreviation, so 5 March 2021 under an English UI culture gives
''' '05-Mar-21'. An unset date with no override yields an empty string.
''' </summary>
Public ReadOnly Property DBSCheck_Formatted As String
    Get
        'Default the Format
        Dim sValue As String = ""
        If Not UserGetFormattedValue(TeacherPropertyEnum.DBSCheck.ToString, sValue) Then
            If DBSCheck.HasValue Then
                sValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DBSCheck)
            End If
        End If
        Return sValue
    End Get
End Property


''' <summary>
''' Optional date read through the same model-first, LK-fallback path; the design-mode branch
''' returns a fixed date parsed with CDate.
''' </summary>
<VSEditor("tblTeacher", "DBSCheck")> _
  Property DBSCheck As Date?
    Get
        'Check for Design Mode
        If Not Bootstrapper.isDesignMode Then
            'Handle Read of Item
            If Not IsNothing(ItemModel) Then
                'Return Value
                If ItemModel.DBSCheck.HasValue Then Return ItemModel.DBSCheck
                Return Nothing
            Else
                If Not IsNothing(LKTeacherViewModel) Then
                    'Return Value from LK
                    Return LKTeacherViewModel.GetValue(Of Date?)(TeacherPropertyEnum.DBSCheck.ToString)
                End If
                Return Nothing
            End If
        Else
            'Return Dummy Value
            Return CDate("01-Jan-2000")
        End If
    End Get
    Set(ByVal value As Date?)
        'Handle Write of Item
        Dim _OldValue As Date? = ItemModel.DBSCheck
        ' No Nothing guard, so DBSCheck_IsChecked can clear the date by assigning Nothing.
        If ChangePropertyValue(Of Date?)(ItemModel.DBSCheck, value, TeacherPropertyEnum.DBSCheck.ToString) Then
            'Raise Changed Events
            RaisePropertyChanged(TeacherPropertyEnum.DBSCheck.ToString)
            ' The formatted companion is announced with the value so bound text shows the new
            ' date; both are raised only when ChangePropertyValue reports a change.
            RaisePropertyChanged(TeacherPropertyEnum.DBSCheck.ToString & "_Formatted")
        End If
        'Setup Undo
        PropertyModified(TeacherPropertyEnum.DBSCheck.ToString, _OldValue, True)
    End Set
End Property
Public ReadOnly Property DBSCheck_Label As String
    Get
        'Return any User defined Label
        Dim sLabel As String = ""
        ' A user-defined label takes precedence over the localised 'DBSCheck' text.
        If Not UserGetLabelDsc(TeacherPropertyEnum.DBSCheck.ToString, sLabel) Then
            'Default to Loc
            sLabel = EnsembleViewModel.GetTextString(TeacherPropertyEnum.DBSCheck.ToString, "DBSCheck")
        End If
        Return sLabel
    End Get
End Property
''' <summary>
''' Checked state is whether a check date is set, derived from DBSCheck.HasValue.
''' </summary>
Property DBSCheck_IsChecked As Boolean
    Get
        Return DBSCheck.HasValue
    End Get
    Set(ByVal value As Boolean)
        Dim _oldValue As Boolean = DBSCheck.HasValue
        If Not value Then
            DBSCheck = Nothing
        Else
            ' Checking assigns today's date with the time removed, and does so on every True
            ' assignment, so re-checking an already dated field replaces its date with today.
            ' There is no lookup list here, so no empty-list case arises.
            DBSCheck = Date.Now.Date
        End If
        ' As with the lookup checkboxes, the IsChecked and Visible names and the
        ' 'DBSCheck_IsChecked' undo entry are raised on every set, alongside the entries the
        ' DBSCheck setter records.
        RaisePropertyChanged(TeacherPropertyEnum.DBSCheck.ToString & "_" & TortenixViewModelProperties.IsChecked.ToString)
        RaisePropertyChanged(TeacherPropertyEnum.DBSCheck.ToString & "_" & TortenixViewModelProperties.Visible.ToString)
        PropertyModified(TeacherPropertyEnum.DBSCheck.ToString & "_" & TortenixViewModelProperties.IsChecked.ToString, _oldValue, True)
    End Set
End Property

#End Region

End Class
