' Part of the GroupViewModel class that exposes one group record's fields to a bound view. Each
' field has a value property plus companions. The value getter reads a fixed value in design mode,
' otherwise from ItemModel, otherwise from LKGroupViewModel by field name. The setter writes only
' into ItemModel through ChangePropertyValue, raises change notifications for itself and any
' dependent companions, and then calls PropertyModified. Label, tooltip and formatted companions
' try a user-defined override before the language table. Visible companions obey
' UserCodeCheckVisibility and otherwise depend on ViewMode, and IsChecked companions turn a
' nullable lookup field on or off.
Option Strict On
Option Explicit On

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports VelneNor.SDKCore.Model
Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy


Partial Public Class GroupViewModel 
    Implements IActivityServiceViewModel
    Implements IPupilActivityParentViewModel

    ''' <summary>
    ''' Decides whether Instructions is shown. A user override of Hide or Show wins outright.
    ''' Notspecified hides empty instructions only when ViewMode is 0, and any other enum value
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property Instructions_Visible As Boolean
        Get
            Dim result As Boolean
            ' The lookup key is the property name, so renaming the property without also changing
            ' this string breaks any stored override.
            Select Case UserCodeCheckVisibility("Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' VB string equality treats Nothing as equal to "", so both a missing and
                        ' an empty Instructions value hide the field here.
                        If Instructions = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Reached only by enum values other than the three named above, so an unexpected
                ' visibility code hides the field instead of showing it.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Instructions_ToolTip As String
        Get
            ' A user-defined tooltip takes priority. Nothing or "" from UserDefinedToolTip both
            ' count as no override under VB string comparison and fall through to the language
            ' lookup.
            Dim result As String = UserDefinedToolTip("Instructions")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Instructions_ToolTip", "Enter Instructions")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid that links the group to a ledger code. Nothing means no ledger code is set,
    ''' and LedgerCode_IsChecked and LedgerCode_Visible both derive from that HasValue state.
    ''' </summary>
    <VSEditor("tblGroup", "LedgerCode")>
    Public Property LedgerCode As Guid?
        Get
            Dim result As Guid?
            ' Design mode is checked first, so a designer surface gets a fixed Guid without
            ' needing ItemModel or LKGroupViewModel.
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A HasValue test separates the two branches, but both return ItemModel.LedgerCode
                ' unchanged: a set value comes back as is, and an unset one comes back as Nothing.
                If ItemModel.LedgerCode.HasValue Then
                    result = ItemModel.LedgerCode
                Else
                    result = Nothing
                End If
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of Guid?)("LedgerCode")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' Without an ItemModel the assignment is silently dropped, including when the getter
            ' is currently reading from LKGroupViewModel.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' gets the value as it was before the write.
                Dim oldValue As Guid? = ItemModel.LedgerCode
                If ChangePropertyValue(Of Guid?)(ItemModel.LedgerCode, value, "LedgerCode") Then
                    RaisePropertyChanged("LedgerCode")
                    ' LedgerCode_Visible depends on LedgerCode.HasValue when ViewMode is 0, and
                    ' the LK companion mirrors this Guid, so both must be re-read by the view
                    ' after a change.
                    RaisePropertyChanged("LedgerCode_Visible")
                    RaisePropertyChanged("LedgerCode_LedgerCodeLK")
                End If
                ' Runs whether or not ChangePropertyValue reported a change, so assigning the
                ' current value still reaches PropertyModified.
                PropertyModified(Of Guid?)("LedgerCode", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc fills result when it returns True. Otherwise the language table is
            ' asked for the "LedgerCode" key, with English text passed alongside.
            If Not UserGetLabelDsc("LedgerCode", result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Has no backing field of its own. The checkbox state is always LedgerCode.HasValue, so the
    ''' setter can only change it by changing LedgerCode.
    ''' </summary>
    Public Property LedgerCode_IsChecked As Boolean
        Get
            Return LedgerCode.HasValue
        End Get
        Set(value As Boolean)
            ' The previous checked state is read from LedgerCode before any branch runs, for the
            ' PropertyModified call at the end.
            Dim oldValue As Boolean = LedgerCode.HasValue
            If Not value Then
                ' Unchecking clears the value through the LedgerCode setter, which raises its own
                ' notifications and records its own modification.
                LedgerCode = Nothing
            ElseIf AvailableLedgerCodeLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & LedgerCode_Label, "No 'Ledger Codes' found. Please close this form and define at least one 'Ledger Code' in order to select this option")
            Else
                ' Checking with choices available picks the first entry, AvailableLedgerCodeLK(0).
                ' This also runs when a ledger code is already set, replacing the current choice
                ' with that first entry.
                LedgerCode_LedgerCodeLK = AvailableLedgerCodeLK(0)
                RaisePropertyChanged("LedgerCode_LedgerCodeLK")
            End If
            ' Raised on every path, including the no-data message path, so the checkbox is
            ' refreshed from the real state instead of keeping the user's click.
            RaisePropertyChanged("LedgerCode_IsChecked")
            RaisePropertyChanged("LedgerCode_Visible")
            ' The modification is recorded under the IsChecked name with the old HasValue state,
            ' in addition to any record made by the LedgerCode setter.
            PropertyModified(Of Boolean)("LedgerCode_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' In ViewMode 0 an unset ledger code is hidden. Any other ViewMode shows the
                ' field, so it can be filled in.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not LedgerCode.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language fallback as the other tooltips, keyed by "LedgerCode_ToolTip".
    ''' </summary>
    Public ReadOnly Property LedgerCode_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("LedgerCode")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("LedgerCode_ToolTip", "Enter Ledger Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Free-text field. The VSEditor attribute carries MaxLength 4000, while the setter itself does
    ''' no length check.
    ''' </summary>
    <VSEditor("tblGroup", "MinimumRequirements", MaxLength:=4000)>
    Public Property MinimumRequirements As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a literal value, so a designer layout has text to lay out.
                result = "(MinimumRequirements Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.MinimumRequirements
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of String)("MinimumRequirements")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so this field cannot be cleared to Nothing through the
            ' property. Assigning "" is accepted and written.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.MinimumRequirements
                If ChangePropertyValue(Of String)(ItemModel.MinimumRequirements, value, "MinimumRequirements") Then
                    RaisePropertyChanged("MinimumRequirements")
                End If
                ' Called after every accepted assignment, changed or not, with the text held
                ' before the write.
                PropertyModified(Of String)("MinimumRequirements", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MinimumRequirements_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("MinimumRequirements", result) Then
                result = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property MinimumRequirements_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing and "" both count as empty here, so in ViewMode 0 a field with
                        ' no text is hidden.
                        If MinimumRequirements = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property MinimumRequirements_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("MinimumRequirements")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("MinimumRequirements_ToolTip", "Enter Minimum Requirements")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Turns the numeric OverCapacityOption into display text. For example, a stored value of 2
    ''' gives "Allow".
    ''' </summary>
    Public ReadOnly Property OverCapacityOption_Formatted As String
        Get
            Dim result As String = ""
            ' A user-supplied formatter takes priority. The built-in mapping runs only when
            ' UserGetFormattedValue returns False.
            If Not UserGetFormattedValue("OverCapacityOption", result) Then
                Dim optionValue As Byte? = OverCapacityOption
                ' If optionValue is Nothing, each comparison yields Nothing, and VB's If treats
                ' that as False, so an unset option falls through to "".
                If optionValue = 1 Then
                    result = "Dont Allow"
                ElseIf optionValue = 2 Then
                    result = "Allow"
                ElseIf optionValue = 3 Then
                    result = "Add to waiting list"
                Else
                    ' Values outside 1 to 3 also produce "", so the formatted text is blank rather
                    ' than showing the raw number.
                    result = ""
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Byte whose meaning for 1, 2 and 3 is given by OverCapacityOption_Formatted and the
    ''' three option visibility properties below.
    ''' </summary>
    <VSEditor("tblGroup", "OverCapacityOption")>
    Public Property OverCapacityOption As Byte?
        Get
            Dim result As Byte?
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, which the formatter turns into "Dont Allow".
                result = CByte(1)
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.OverCapacityOption
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of Byte?)("OverCapacityOption")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Byte?)
            ' A Nothing assignment is ignored, so once set through this property the option cannot
            ' be cleared back to Nothing here.
            If value.HasValue AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As Byte? = ItemModel.OverCapacityOption
                ' ChangePropertyValue is called with Byte as its type argument and value.Value,
                ' which is safe because HasValue was checked just above.
                If ChangePropertyValue(Of Byte)(ItemModel.OverCapacityOption, value.Value, "OverCapacityOption") Then
                    RaisePropertyChanged("OverCapacityOption")
                    ' OverCapacityOption_Formatted derives from this value, so the view must
                    ' re-read it after a change.
                    RaisePropertyChanged("OverCapacityOption_Formatted")
                End If
                ' The old value is reported as a nullable Byte even though the write above used
                ' the unwrapped Byte.
                PropertyModified(Of Byte?)("OverCapacityOption", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OverCapacityOption_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("OverCapacityOption", result) Then
                result = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property OverCapacityOption_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("OverCapacityOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' Both ViewMode branches give True, so without an override this field is always
                ' shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Controls one choice of the over-capacity option. With no override the choice is shown, and
    ''' only an explicit Hide or an unknown enum value hides it.
    ''' </summary>
    Public ReadOnly Property OverCapacityOption_DontAllow_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("OverCapacityOption_DontAllow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same override rule as the DontAllow choice, keyed by "OverCapacityOption_Allow".
    ''' </summary>
    Public ReadOnly Property OverCapacityOption_Allow_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("OverCapacityOption_Allow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same override rule, keyed by "OverCapacityOption_AddToWaitingList", which matches the "Add
    ''' to waiting list" text for value 3.
    ''' </summary>
    Public ReadOnly Property OverCapacityOption_AddToWaitingList_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("OverCapacityOption_AddToWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override first, then the language key "OverCapacityOption_ToolTip".
    ''' </summary>
    Public ReadOnly Property OverCapacityOption_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("OverCapacityOption")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("OverCapacityOption_ToolTip", "Enter Over Capacity Option")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid handled like LedgerCode: Nothing means unset, and ReportDiscipline_IsChecked
    ''' and ReportDiscipline_Visible follow its HasValue state.
    ''' </summary>
    <VSEditor("tblGroup", "ReportDiscipline")>
    Public Property ReportDiscipline As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ReportDiscipline.HasValue Then
                    result = ItemModel.ReportDiscipline
                Else
                    result = Nothing
                End If
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                ' Fallback read by field name when there is no ItemModel. The string must match
                ' the name LKGroupViewModel stores.
                result = Me.LKGroupViewModel.GetValue(Of Guid?)("ReportDiscipline")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' Writes go only into ItemModel. Without one the assignment has no effect.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ReportDiscipline
                If ChangePropertyValue(Of Guid?)(ItemModel.ReportDiscipline, value, "ReportDiscipline") Then
                    RaisePropertyChanged("ReportDiscipline")
                    ' Visibility in ViewMode 0 depends on HasValue, and the LK companion mirrors
                    ' this Guid, so both are raised with the value itself.
                    RaisePropertyChanged("ReportDiscipline_Visible")
                    RaisePropertyChanged("ReportDiscipline_ReportDisciplineLK")
                End If
                ' Reached on every write with an ItemModel, whether or not ChangePropertyValue
                ' reported a change.
                PropertyModified(Of Guid?)("ReportDiscipline", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReportDiscipline_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ReportDiscipline", result) Then
                result = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox state derived entirely from ReportDiscipline.HasValue, with no separate storage.
    ''' </summary>
    Public Property ReportDiscipline_IsChecked As Boolean
        Get
            Return ReportDiscipline.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = ReportDiscipline.HasValue
            If Not value Then
                ' Unchecking clears the Guid through its own setter, which also raises
                ' ReportDiscipline_Visible and the LK notification.
                ReportDiscipline = Nothing
            ElseIf AvailableReportDisciplineLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ReportDiscipline_Label, "No 'Report Disciplines' found. Please close this form and define at least one 'Report Discipline' in order to select this option")
            Else
                ' Assigns the first available discipline even when one is already chosen, so
                ' re-checking resets the selection to AvailableReportDisciplineLK(0).
                ReportDiscipline_ReportDisciplineLK = AvailableReportDisciplineLK(0)
                RaisePropertyChanged("ReportDiscipline_ReportDisciplineLK")
            End If
            ' Raised unconditionally so the checkbox always reflects HasValue after any of the
            ' three branches.
            RaisePropertyChanged("ReportDiscipline_IsChecked")
            RaisePropertyChanged("ReportDiscipline_Visible")
            PropertyModified(Of Boolean)("ReportDiscipline_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ReportDiscipline_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only ViewMode 0 hides an unset discipline. Any other mode shows it so it can
                    ' be edited.
                    If ViewMode = 0 Then
                        If Not ReportDiscipline.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override first, then the language key "ReportDiscipline_ToolTip".
    ''' </summary>
    Public ReadOnly Property ReportDiscipline_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ReportDiscipline")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ReportDiscipline_ToolTip", "Enter Report Discipline")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Plain Boolean flag. Because it is not nullable, every fallback path, design mode included,
    ''' reads as False.
    ''' </summary>
    <VSEditor("tblGroup", "RequestExperience")>
    Public Property RequestExperience As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.RequestExperience
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                ' LKGroupViewModel supplies the flag by name when ItemModel is absent.
                result = Me.LKGroupViewModel.GetValue(Of Boolean)("RequestExperience")
            Else
                result = False
            End If
            Return result
        End Get
        Set(value As Boolean)
            ' Without ItemModel the new flag is dropped and the getter keeps returning the design,
            ' lookup or False value.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.RequestExperience
                If ChangePropertyValue(Of Boolean)(ItemModel.RequestExperience, value, "RequestExperience") Then
                    RaisePropertyChanged("RequestExperience")
                End If
                ' Recorded even when the value did not change, with the flag as it was before the
                ' write.
                PropertyModified(Of Boolean)("RequestExperience", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestExperience_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("RequestExperience", result) Then
                result = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property RequestExperience_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("RequestExperience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' Both branches of the ViewMode test return True, so the flag is visible unless an
                ' override hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override first, then the language key "RequestExperience_ToolTip".
    ''' </summary>
    Public ReadOnly Property RequestExperience_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("RequestExperience")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("RequestExperience_ToolTip", "Enter Request Experience")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag with the same read order as RequestExperience, so it reads False when neither
    ''' ItemModel nor LKGroupViewModel is present.
    ''' </summary>
    <VSEditor("tblGroup", "RequestReason")>
    Public Property RequestReason As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.RequestReason
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of Boolean)("RequestReason")
            Else
                result = False
            End If
            Return result
        End Get
        Set(value As Boolean)
            ' Writes only reach ItemModel. No dependent properties exist, so only the flag's own
            ' notification is raised.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.RequestReason
                If ChangePropertyValue(Of Boolean)(ItemModel.RequestReason, value, "RequestReason") Then
                    RaisePropertyChanged("RequestReason")
                End If
                PropertyModified(Of Boolean)("RequestReason", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestReason_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("RequestReason", result) Then
                result = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property RequestReason_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("RequestReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both ViewMode branches show the flag, so visibility is decided only by an
                    ' override or an unknown enum value.
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override first, then the language key "RequestReason_ToolTip".
    ''' </summary>
    Public ReadOnly Property RequestReason_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("RequestReason")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("RequestReason_ToolTip", "Enter Request Reason")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag with the same design-mode, ItemModel, lookup and False fallback chain as the
    ''' other Request flags.
    ''' </summary>
    <VSEditor("tblGroup", "RequestShareContactInfo")>
    Public Property RequestShareContactInfo As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.RequestShareContactInfo
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of Boolean)("RequestShareContactInfo")
            Else
                result = False
            End If
            Return result
        End Get
        Set(value As Boolean)
            ' Only a present ItemModel accepts the new value. Otherwise nothing is written and
            ' nothing is recorded.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.RequestShareContactInfo
                If ChangePropertyValue(Of Boolean)(ItemModel.RequestShareContactInfo, value, "RequestShareContactInfo") Then
                    RaisePropertyChanged("RequestShareContactInfo")
                End If
                PropertyModified(Of Boolean)("RequestShareContactInfo", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestShareContactInfo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("RequestShareContactInfo", result) Then
                result = XperiosLanguage.GetLanguageString("RequestShareContactInfo", "Request Share Contact Info")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property RequestShareContactInfo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("RequestShareContactInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every ViewMode unless a user override says otherwise.
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override first, then the language key "RequestShareContactInfo_ToolTip".
    ''' </summary>
    Public ReadOnly Property RequestShareContactInfo_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("RequestShareContactInfo")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("RequestShareContactInfo_ToolTip", "Enter Request Share Contact Info")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid, so unlike LedgerCode or TeacherID it has no IsChecked companion and no
    ''' unset state.
    ''' </summary>
    <VSEditor("tblGroup", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.ServiceType
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of Guid)("ServiceType")
            Else
                ' Guid is a structure, so assigning Nothing here yields the default Guid value,
                ' not a null.
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid)
            ' A write without ItemModel is silently ignored, the same as for the other fields.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ServiceType
                If ChangePropertyValue(Of Guid)(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                    ' Only the LK companion is refreshed here, since ServiceType_Visible does not
                    ' depend on the value.
                    RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If
                PropertyModified(Of Guid)("ServiceType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both ViewMode branches give True, so the field shows unless an override
                    ' hides it.
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override first, then the language key "ServiceType_ToolTip".
    ''' </summary>
    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ServiceType")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Free-text field with a MaxLength of 4000 declared on the attribute and no length check in
    ''' the setter.
    ''' </summary>
    <VSEditor("tblGroup", "Tags", MaxLength:=4000)>
    Public Property Tags As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Tags Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Tags
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of String)("Tags")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored, so Tags can be emptied with "" but not set to
            ' Nothing here.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Tags
                If ChangePropertyValue(Of String)(ItemModel.Tags, value, "Tags") Then
                    RaisePropertyChanged("Tags")
                End If
                ' Called for every accepted assignment, with the text held before the write.
                PropertyModified(Of String)("Tags", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Tags", result) Then
                result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Under VB comparison both Nothing and "" hide the tags in ViewMode 0.
                        If Tags = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override first, then the language key "Tags_ToolTip".
    ''' </summary>
    Public ReadOnly Property Tags_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Tags")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid for the group's teacher, paired with TeacherID_IsChecked and
    ''' TeacherID_TeacherLK. Nothing means no teacher is set.
    ''' </summary>
    <VSEditor("tblGroup", "TeacherID")>
    Public Property TeacherID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The HasValue test returns the ItemModel value unchanged in both branches, so an
                ' unset teacher reads as Nothing.
                If ItemModel.TeacherID.HasValue Then
                    result = ItemModel.TeacherID
                Else
                    result = Nothing
                End If
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of Guid?)("TeacherID")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' Changes are accepted only with an ItemModel. The lookup-view fallback is read-only
            ' here.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.TeacherID
                If ChangePropertyValue(Of Guid?)(ItemModel.TeacherID, value, "TeacherID") Then
                    RaisePropertyChanged("TeacherID")
                    ' TeacherID_Visible is refreshed because, like the other nullable lookups, its
                    ' visibility is expected to follow HasValue. The TeacherLK companion is
                    ' refreshed because it mirrors this Guid.
                    RaisePropertyChanged("TeacherID_Visible")
                    RaisePropertyChanged("TeacherID_TeacherLK")
                End If
                ' Reached after every write with an ItemModel, with the teacher Guid held before
                ' the write.
                PropertyModified(Of Guid?)("TeacherID", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The override label wins. Otherwise the "TeacherID" language key supplies the text.
    ''' </summary>
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID", result) Then
                result = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox state derived from TeacherID.HasValue. Toggling it only works by changing TeacherID
    ''' or TeacherID_TeacherLK.
    ''' </summary>
    Public Property TeacherID_IsChecked As Boolean
        Get
            Return TeacherID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = TeacherID.HasValue
            If Not value Then
                ' Unchecking goes through the TeacherID setter, so its notifications and
                ' PropertyModified call also happen.
                TeacherID = Nothing
            ElseIf AvailableTeacherLK.Count = 0 Then
                ' With no teachers to choose from, the user is told to define one first, and
                ' TeacherID stays unset.
                BaseViewModel.DisplayMessage("Select " & TeacherID_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
            Else
                ' Checking picks the first entry of AvailableTeacherLK, even if a teacher was
                ' already selected.
                TeacherID_TeacherLK = AvailableTeacherLK(0)
                RaisePropertyChanged("TeacherID_TeacherLK")
            End If
            ' Raised on every path so the view re-reads HasValue, which unticks the box again when
            ' no teacher could be assigned.
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            PropertyModified(Of Boolean)("TeacherID_IsChecked", oldValue, True)
        End Set
    End Property

End Class
