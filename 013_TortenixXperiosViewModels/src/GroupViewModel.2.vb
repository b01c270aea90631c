' Exposes the columns of a group record to data binding. Each column is a value property with
' companion Label, Visible and ToolTip properties that the view reads beside it. Every value
' getter tries its sources in the same order: a fixed placeholder in design mode, then the loaded
' ItemModel, then a row in LKGroupViewModel read by column name, then a default for the type.
' Setters write only into ItemModel through ChangePropertyValue, raise notifications for the
' property and any companions derived from it, and then report the edit to PropertyModified.
' Labels, tooltips and visibility ask user hooks first and fall back to language strings or to
' rules based on ViewMode and the current value, while Department and Genre add an IsChecked
' switch that turns an optional lookup on or off.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel
Imports System.Windows.Threading
Partial Public Class GroupViewModel : Inherits RecordCardBaseViewModel(Of GroupModel)
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region " Properties - Audience "
    ''' <summary>
    ''' Audience is free text tied by the attribute to the Audience column of tblGroup, with a
    ''' 4000-character limit. A view with no model and no lookup row reads Nothing.
    ''' </summary>
    <VSEditor("tblGroup", "Audience", MaxLength:=4000)>
    Public Property Audience As String
        Get
            Dim result As String
            ' Design mode is checked first so a designer surface shows sample text without
            ' touching ItemModel or the lookup row.
            If Bootstrapper.IsDesignMode Then
                result = "(Audience Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Audience
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of String)("Audience")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so a binding cannot clear the text to Nothing, though an
            ' empty string does pass through. Without a loaded model the assignment is dropped and
            ' nothing is recorded.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old text is captured before ChangePropertyValue so that PropertyModified
                ' receives what the model held before the edit.
                Dim oldValue As String = ItemModel.Audience
                ' Notification is raised only when ChangePropertyValue returns True, so assigning
                ' identical text does not refresh bindings.
                If Me.ChangePropertyValue(ItemModel.Audience, value, "Audience") Then
                    RaisePropertyChanged("Audience")
                End If
                ' PropertyModified runs whether or not ChangePropertyValue reported a change, and
                ' is passed the captured old value and True.
                Me.PropertyModified("Audience", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Audience_Label As String
        Get
            Dim result As String = ""
            ' The user hook gets the first say and, when it returns True, the label is whatever it
            ' left in result. Otherwise the language table is queried under the key Audience with
            ' "Audience" as the default text.
            If Not UserGetLabelDsc("Audience", result) Then
                result = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Audience_Visible As Boolean
        Get
            Dim result As Boolean
            ' An explicit Hide or Show from the user hook wins outright. Only Notspecified falls
            ' through to the default rule, and any other value the hook returns hides the field.
            Select Case UserCodeCheckVisibility("Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty value is hidden because there is nothing to read. In
                    ' every other mode the field stays visible so it can be filled in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string compares equal to "", so a group whose Audience
                        ' is Nothing is hidden in View mode just like one with empty text.
                        If Audience = "" Then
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

    Public ReadOnly Property Audience_ToolTip As String
        Get
            ' A blank or Nothing result from the user hook falls back to the language string under
            ' Audience_ToolTip.
            Dim result As String = UserDefinedToolTip("Audience")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Audience_ToolTip", "Enter Audience")
            End If
            Return result
        End Get
    End Property
#End Region

#Region " Properties - Capacity "
    ''' <summary>
    ''' Capacity maps to the integer Capacity column. Design mode shows 1, and with no model or
    ''' lookup row the getter yields 0.
    ''' </summary>
    <VSEditor("tblGroup", "Capacity")>
    Public Property Capacity As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 1
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Capacity
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of Integer)("Capacity")
            Else
                result = 0
            End If
            Return result
        End Get
        Set(value As Integer)
            ' There is no Nothing guard because an Integer cannot be Nothing, so any value,
            ' including 0 or a negative number, reaches ChangePropertyValue.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.Capacity
                If Me.ChangePropertyValue(ItemModel.Capacity, value, "Capacity") Then
                    RaisePropertyChanged("Capacity")
                End If
                Me.PropertyModified("Capacity", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Capacity_Label As String
        Get
            Dim result As String = ""
            ' As with every label here, the user hook may override the language-table text, which
            ' defaults to "Capacity".
            If Not UserGetLabelDsc("Capacity", result) Then
                result = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Capacity_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Capacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty. For example, a group with Capacity 0 opened in
                        ' View mode hides the field, and so does a view with no model and no
                        ' lookup row, since the getter then returns 0.
                        If Capacity = 0 Then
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

    Public ReadOnly Property Capacity_ToolTip As String
        Get
            ' A blank user tooltip falls back to the language string under Capacity_ToolTip.
            Dim result As String = UserDefinedToolTip("Capacity")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Capacity_ToolTip", "Enter Capacity")
            End If
            Return result
        End Get
    End Property
#End Region

#Region " Properties - CentreID "
    ''' <summary>
    ''' CentreID is a non-nullable Guid. Assigning Nothing in the fallback branch gives the Guid
    ''' type's default value rather than a null reference.
    ''' </summary>
    <VSEditor("tblGroup", "CentreID")>
    Public Property CentreID As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.CentreID
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of Guid)("CentreID")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.CentreID
                ' CentreID_CentreIDLK is refreshed together with CentreID so that a selector bound
                ' to the chosen centre follows the new ID.
                If Me.ChangePropertyValue(ItemModel.CentreID, value, "CentreID") Then
                    RaisePropertyChanged("CentreID")
                    RaisePropertyChanged("CentreID_CentreIDLK")
                End If
                Me.PropertyModified("CentreID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CentreID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CentreID", result) Then
                result = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CentreID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so when the hook is silent the field shows in
                    ' every mode. It is hidden only by an explicit Hide or by an unrecognised hook
                    ' result.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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

    Public ReadOnly Property CentreID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("CentreID")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("CentreID_ToolTip", "Enter Centre ID")
            End If
            Return result
        End Get
    End Property
#End Region

#Region " Properties - Department "
    ''' <summary>
    ''' Department is an optional Guid link. Nothing means the group has no department, and
    ''' Department_IsChecked reports exactly that state.
    ''' </summary>
    <VSEditor("tblGroup", "Department")>
    Public Property Department As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The HasValue test returns Nothing for an empty model value and the model value
                ' otherwise, so the result equals ItemModel.Department either way.
                If ItemModel.Department.HasValue Then
                    result = ItemModel.Department
                Else
                    result = Nothing
                End If
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of Guid?)("Department")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Department
                ' Department_Visible depends on whether Department has a value, so it is refreshed
                ' together with the value and its lookup selector.
                If Me.ChangePropertyValue(ItemModel.Department, value, "Department") Then
                    RaisePropertyChanged("Department")
                    RaisePropertyChanged("Department_Visible")
                    RaisePropertyChanged("Department_DepartmentLK")
                End If
                Me.PropertyModified("Department", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Department_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Department", result) Then
                result = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Department_IsChecked stores nothing of its own. It reads True exactly when Department has a
    ''' value, and writing it adds or clears that value.
    ''' </summary>
    Public Property Department_IsChecked As Boolean
        Get
            Return Department.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Department.HasValue
            ' Unchecking clears the link through the Department setter. That setter raises its own
            ' notifications and records its own modification before this switch records one too.
            If Not value Then
                Department = Nothing
            ElseIf AvailableDepartmentLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & Department_Label, "No 'Departments' found. Please close this form and define at least one 'Department' in order to select this option")
            Else
                ' Checking with departments available preselects the first entry, assigning it
                ' through Department_DepartmentLK rather than Department directly.
                Department_DepartmentLK = AvailableDepartmentLK(0)
                RaisePropertyChanged("Department_DepartmentLK")
            End If
            ' The switch notification is raised on every path so a checkbox re-reads the getter.
            ' For example, ticking it with zero departments leaves Department as Nothing, the
            ' getter returns False, and the box clears again.
            RaisePropertyChanged("Department_IsChecked")
            RaisePropertyChanged("Department_Visible")
            ' What is reported here is the previous checked state, a Boolean, not the previous
            ' Guid.
            Me.PropertyModified("Department_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Department_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a group with no department hides the field. Edit modes keep
                        ' it shown so the switch can be turned on.
                        If Not Department.HasValue Then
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

    Public ReadOnly Property Department_ToolTip As String
        Get
            ' A blank user tooltip falls back to the language string under Department_ToolTip.
            Dim result As String = UserDefinedToolTip("Department")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Department_ToolTip", "Enter Department")
            End If
            Return result
        End Get
    End Property
#End Region

#Region " Properties - EvidenceDsc "
    ''' <summary>
    ''' EvidenceDsc is free text limited to 4000 characters, and its label falls back to "Evidence".
    ''' </summary>
    <VSEditor("tblGroup", "EvidenceDsc", MaxLength:=4000)>
    Public Property EvidenceDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(EvidenceDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.EvidenceDsc
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of String)("EvidenceDsc")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' As with the other text setters, Nothing is ignored and a missing model drops the
            ' assignment.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.EvidenceDsc
                If Me.ChangePropertyValue(ItemModel.EvidenceDsc, value, "EvidenceDsc") Then
                    RaisePropertyChanged("EvidenceDsc")
                End If
                Me.PropertyModified("EvidenceDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EvidenceDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EvidenceDsc", result) Then
                result = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EvidenceDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Blank or Nothing evidence text hides the field in View mode only.
                        If EvidenceDsc = "" Then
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

    Public ReadOnly Property EvidenceDsc_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("EvidenceDsc")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("EvidenceDsc_ToolTip", "Enter Evidence")
            End If
            Return result
        End Get
    End Property
#End Region

#Region " Properties - EvidenceRequired "
    ''' <summary>
    ''' Turns the EvidenceRequired code into display text unless the user hook supplies its own.
    ''' Code 0 gives "Not Required", 1 gives "With Application", and any other code, or Nothing,
    ''' gives an empty string.
    ''' </summary>
    Public ReadOnly Property EvidenceRequired_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("EvidenceRequired", result) Then
                ' When EvidenceRequired is Nothing, each Case comparison evaluates to Nothing and
                ' counts as no match, so Case Else applies.
                Select Case EvidenceRequired
                    Case 0
                        result = "Not Required"
                    Case 1
                        result = "With Application"
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' EvidenceRequired is a nullable integer code. Design mode and the no-source fallback both
    ''' yield 0, which the formatter shows as "Not Required".
    ''' </summary>
    <VSEditor("tblGroup", "EvidenceRequired")>
    Public Property EvidenceRequired As Integer?
        Get
            Dim result As Integer?
            If Bootstrapper.IsDesignMode Then
                result = 0
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.EvidenceRequired
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of Integer?)("EvidenceRequired")
            Else
                result = 0
            End If
            Return result
        End Get
        Set(value As Integer?)
            ' A Nothing value is ignored, so the code cannot be cleared through this setter. A
            ' concrete code is unwrapped with Value before it reaches ChangePropertyValue.
            If value.HasValue AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As Integer? = ItemModel.EvidenceRequired
                If Me.ChangePropertyValue(ItemModel.EvidenceRequired, value.Value, "EvidenceRequired") Then
                    RaisePropertyChanged("EvidenceRequired")
                    ' EvidenceRequired_Formatted is derived from the code, so it must be refreshed
                    ' with it or the displayed text would go stale.
                    RaisePropertyChanged("EvidenceRequired_Formatted")
                End If
                Me.PropertyModified("EvidenceRequired", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EvidenceRequired_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EvidenceRequired", result) Then
                result = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EvidenceRequired_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Code 0 counts as empty and hides the field in View mode. If the code is
                        ' Nothing, the comparison yields Nothing, which If treats as False, so a
                        ' missing code leaves the field visible.
                        If EvidenceRequired = 0 Then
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

    Public ReadOnly Property EvidenceRequired_No_Visible As Boolean
        Get
            Dim result As Boolean
            ' Each choice for the code is checked under its own hook name, so the hook can hide
            ' this choice alone. When the hook is silent the choice shows regardless of mode or
            ' current code.
            Select Case UserCodeCheckVisibility("EvidenceRequired_No")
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

    Public ReadOnly Property EvidenceRequired_WithApplication_Visible As Boolean
        Get
            Dim result As Boolean
            ' The With Application choice follows the same rule under its own hook name, so it can
            ' be hidden separately from Not Required.
            Select Case UserCodeCheckVisibility("EvidenceRequired_WithApplication")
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

    Public ReadOnly Property EvidenceRequired_ToolTip As String
        Get
            ' A blank user tooltip falls back to the language string under
            ' EvidenceRequired_ToolTip.
            Dim result As String = UserDefinedToolTip("EvidenceRequired")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("EvidenceRequired_ToolTip", "Enter Evidence Required")
            End If
            Return result
        End Get
    End Property
#End Region

#Region " Properties - FullDsc "
    ''' <summary>
    ''' FullDsc is free text limited to 4000 characters, and its label falls back to "Full".
    ''' </summary>
    <VSEditor("tblGroup", "FullDsc", MaxLength:=4000)>
    Public Property FullDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(FullDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.FullDsc
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of String)("FullDsc")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' Nothing is ignored here too, so the description can be emptied only by assigning an
            ' empty string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.FullDsc
                If Me.ChangePropertyValue(ItemModel.FullDsc, value, "FullDsc") Then
                    RaisePropertyChanged("FullDsc")
                End If
                Me.PropertyModified("FullDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FullDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("FullDsc", result) Then
                result = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property FullDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank or Nothing description hides the field in View mode only.
                        If FullDsc = "" Then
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

    Public ReadOnly Property FullDsc_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("FullDsc")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("FullDsc_ToolTip", "Enter Full")
            End If
            Return result
        End Get
    End Property
#End Region

#Region " Properties - GAEnabled "
    ''' <summary>
    ''' GAEnabled is a plain flag that reads False in design mode and when neither a model nor a
    ''' lookup row is present.
    ''' </summary>
    <VSEditor("tblGroup", "GAEnabled")>
    Public Property GAEnabled As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.GAEnabled
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of Boolean)("GAEnabled")
            Else
                result = False
            End If
            Return result
        End Get
        Set(value As Boolean)
            ' The only guard is a loaded model, since a Boolean cannot be Nothing.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.GAEnabled
                If Me.ChangePropertyValue(ItemModel.GAEnabled, value, "GAEnabled") Then
                    RaisePropertyChanged("GAEnabled")
                End If
                Me.PropertyModified("GAEnabled", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GAEnabled_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GAEnabled", result) Then
                result = XperiosLanguage.GetLanguageString("GAEnabled", "GAEnabled")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GAEnabled_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GAEnabled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so a False flag is still shown in View mode.
                    ' Unlike text and codes, False is not treated as empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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

    Public ReadOnly Property GAEnabled_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("GAEnabled")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("GAEnabled_ToolTip", "Enter GAEnabled")
            End If
            Return result
        End Get
    End Property
#End Region

#Region " Properties - Genre "
    ''' <summary>
    ''' Genre follows the same optional-link pattern as Department: Nothing means no genre, and
    ''' Genre_IsChecked reflects whether one is set.
    ''' </summary>
    <VSEditor("tblGroup", "Genre")>
    Public Property Genre As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Genre.HasValue Then
                    result = ItemModel.Genre
                Else
                    result = Nothing
                End If
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of Guid?)("Genre")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Genre
                ' Genre_Visible and Genre_GenreLK depend on the value, so they are refreshed with
                ' it.
                If Me.ChangePropertyValue(ItemModel.Genre, value, "Genre") Then
                    RaisePropertyChanged("Genre")
                    RaisePropertyChanged("Genre_Visible")
                    RaisePropertyChanged("Genre_GenreLK")
                End If
                Me.PropertyModified("Genre", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Genre_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Genre", result) Then
                result = XperiosLanguage.GetLanguageString("Genre", "Genre")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Genre_IsChecked is derived entirely from Genre.HasValue. Writing it clears the genre or
    ''' selects one from AvailableGenreLK.
    ''' </summary>
    Public Property Genre_IsChecked As Boolean
        Get
            Return Genre.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Genre.HasValue
            If Not value Then
                ' Unchecking clears the genre through the Genre setter, which records its own
                ' change before this switch records one too.
                Genre = Nothing
            ElseIf AvailableGenreLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & Genre_Label, "No 'Genres' found. Please close this form and define at least one 'Genre' in order to select this option")
            Else
                ' The first available genre is preselected through Genre_GenreLK when the switch
                ' is ticked.
                Genre_GenreLK = AvailableGenreLK(0)
                RaisePropertyChanged("Genre_GenreLK")
            End If
            ' Raised on every path so the checkbox re-reads the getter. For example, after the
            ' no-genres message the getter returns False and the box clears.
            RaisePropertyChanged("Genre_IsChecked")
            RaisePropertyChanged("Genre_Visible")
            Me.PropertyModified("Genre_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Genre_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Genre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a group without a genre hides the field, while edit modes
                        ' keep it shown.
                        If Not Genre.HasValue Then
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

    Public ReadOnly Property Genre_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Genre")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Genre_ToolTip", "Enter Genre")
            End If
            Return result
        End Get
    End Property
#End Region

#Region " Properties - GroupDsc "
    ''' <summary>
    ''' GroupDsc is limited to 100 characters, far shorter than the other text columns, and its
    ''' label falls back to "Group".
    ''' </summary>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public Property GroupDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(GroupDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.GroupDsc
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of String)("GroupDsc")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' Nothing is ignored, so a binding cannot clear the name to Nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.GroupDsc
                If Me.ChangePropertyValue(ItemModel.GroupDsc, value, "GroupDsc") Then
                    RaisePropertyChanged("GroupDsc")
                End If
                Me.PropertyModified("GroupDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GroupDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupDsc", result) Then
                result = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank or Nothing name hides the field in View mode only.
                        If GroupDsc = "" Then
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

    Public ReadOnly Property GroupDsc_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("GroupDsc")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("GroupDsc_ToolTip", "Enter Group")
            End If
            Return result
        End Get
    End Property
#End Region

#Region " Properties - GroupID "
    ''' <summary>
    ''' GroupID is the group's Guid key and follows the same source order as the other values.
    ''' </summary>
    <VSEditor("tblGroup", "GroupID")>
    Public Property GroupID As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.GroupID
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                ' The lookup row exposes this key under the column name ID, not GroupID, so this
                ' read is the only one here whose key differs from the property name.
                result = Me.LKGroupViewModel.GetValue(Of Guid)("ID")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid)
            ' The setter can overwrite the key on a loaded model, and nothing guards the value
            ' beyond requiring a model.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.GroupID
                If Me.ChangePropertyValue(ItemModel.GroupID, value, "GroupID") Then
                    RaisePropertyChanged("GroupID")
                End If
                Me.PropertyModified("GroupID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GroupID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupID", result) Then
                result = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so the key is shown in every mode unless the hook
                    ' hides it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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

    Public ReadOnly Property GroupID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("GroupID")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("GroupID_ToolTip", "Enter Group ID")
            End If
            Return result
        End Get
    End Property
#End Region

#Region " Properties - Instructions "
    ''' <summary>
    ''' Instructions is free text limited to 4000 characters and follows the same read order as the
    ''' other text properties.
    ''' </summary>
    <VSEditor("tblGroup", "Instructions", MaxLength:=4000)>
    Public Property Instructions As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Instructions Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Instructions
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                result = Me.LKGroupViewModel.GetValue(Of String)("Instructions")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' A Nothing value or a missing model leaves the instructions unchanged, and no
            ' modification is recorded.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Instructions
                If Me.ChangePropertyValue(ItemModel.Instructions, value, "Instructions") Then
                    RaisePropertyChanged("Instructions")
                End If
                Me.PropertyModified("Instructions", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Instructions_Label As String
        Get
            Dim result As String = ""
            ' The user hook may override the label, which otherwise defaults to "Instructions"
            ' from the language table.
            If Not UserGetLabelDsc("Instructions", result) Then
                result = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If
            Return result
        End Get
    End Property
#End Region
End Class
