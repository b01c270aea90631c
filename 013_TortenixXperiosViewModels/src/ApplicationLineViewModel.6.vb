#Region "Imports..."
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports System.Threading
Imports Tortenix.Xperios.Shared.ViewModels
#End Region

Partial Public Class ApplicationLineViewModel

#Region "Public Properties..."

#Region "Model wrappers..."

#Region "Contact2RelationshipType"

#Region "Visible"
    ''' <summary>
    ''' Explicit get of visibility for the property Contact2RelationshipType
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Contact2RelationshipType_Visible As Boolean
        Get
            ' Visibility rule shared by every _Visible property here. The
            ' UserCodeCheckVisibility hook decides first: False and True are final.
            ' ManuallyCheck falls through to the view-mode rule below. Any other enum value
            ' hides the field.
            Select Case UserCodeCheckVisibility(NameOf(Contact2RelationshipType))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ManuallyCheck
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a relationship type that is Nothing is hidden.
                            ' Every other mode shows it so it can be filled in.
                            If Contact2RelationshipType Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Values outside the three handled enum members hide the field rather than
                ' show it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ToolTip"
    ''' <summary>
    ''' Explicit get of Tool tip for the property Contact2RelationshipType
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Contact2RelationshipType_ToolTip As String
        Get
            ' The tooltip is exactly what UserDefinedToolTip returns. An empty answer is
            ' assigned "" again and stays empty, and the same holds for every _ToolTip
            ' property in this class.
            Dim sResult As String = UserDefinedToolTip(NameOf(Contact2RelationshipType))
            If sResult = "" Then
                sResult = ""  ' Or dynamically run tooltip routines
            End If
            Return sResult
        End Get
    End Property

#End Region

#End Region

#Region "Contact2ShareInfoAllowed"

#Region "Contact2ShareInfoAllowed"
    ''' <summary>Provide access to Contact2ShareInfoAllowed within the model</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLine", "Contact2ShareInfoAllowed")>
    Public Property Contact2ShareInfoAllowed As Boolean
        Get
            ' Design mode is tested before ItemModel, so the designer never touches the model
            ' and shows False.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' With no model the getter returns False, which looks the same as a stored
                ' False.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Contact2ShareInfoAllowed
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue writes the model, so PropertyModified
                ' receives the pre-edit value.
                Dim oldValue As Boolean = ItemModel.Contact2ShareInfoAllowed
                ' PropertyChanged is raised only when ChangePropertyValue reports a change.
                If ChangePropertyValue(ItemModel.Contact2ShareInfoAllowed, value, NameOf(Contact2ShareInfoAllowed)) Then
                    RaisePropertyChanged(NameOf(Contact2ShareInfoAllowed))
                End If
                ' The model, this line and the parent list are flagged even when the value did
                ' not change. Reassigning the same value still marks everything modified.
                ItemModel.MarkAsModified()
                ' The parent list is flagged only while this line is attached. A detached line
                ' carries only its own Modified flag.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Every setter in this class passes the old value and True to PropertyModified
                ' after the flags are set.
                PropertyModified(NameOf(Contact2ShareInfoAllowed), oldValue, True)
            End If
        End Set
    End Property

#End Region

#Region "Label"
    ''' <summary>
    ''' Public accessor to (localised, if lang file exists and property has been entered into language system) 
    ''' property Contact2ShareInfoAllowed label
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads ReadOnly Property Contact2ShareInfoAllowed_Label As String
        Get
            Dim result As String = ""
            ' The label hook is keyed by a literal, but the language lookup uses NameOf.
            ' Renaming the property moves the language key but not this literal, so both must
            ' be kept in step.
            If UserGetLabelDsc("Contact2ShareInfoAllowed", result) = False Then
                ' The second argument is the text shown when the language system has no entry
                ' for the key.
                result = XperiosLanguage.GetLanguageString(NameOf(Contact2ShareInfoAllowed), "Contact 2Share Info Allowed")
            End If
            Return result
        End Get
    End Property
#End Region

#Region "Visible"
    ''' <summary>
    ''' Explicit get of visibility for the property Contact2ShareInfoAllowed
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2ShareInfoAllowed))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ManuallyCheck
                    ' Both branches show the field. A Boolean has no empty state, so in View
                    ' mode a False value is displayed too.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ToolTip"
    ''' <summary>
    ''' Explicit get of Tool tip for the property Contact2ShareInfoAllowed
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Contact2ShareInfoAllowed_ToolTip As String
        Get
            ' Only UserDefinedToolTip supplies text; an empty result stays empty.
            Dim sResult As String = UserDefinedToolTip(NameOf(Contact2ShareInfoAllowed))
            If sResult = "" Then
                sResult = ""  ' Or dynamically run tooltip routines
            End If
            Return sResult
        End Get
    End Property

#End Region

#End Region

#Region "Contact2Title"

#Region "Contact2Title"
    ''' <summary>Provide access to Contact2Title within the model</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLine", "Contact2Title", MaxLength:=10)>
    Public Property Contact2Title As String
        Get
            ' In design mode the placeholder text is shown instead of model data.
            If Bootstrapper.IsDesignMode Then
                Return "(Contact2Title Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Contact2Title
                Else
                    ' With no model the title is Nothing, which the View-mode rule treats as
                    ' empty.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored and the stored title is kept. To clear the title,
            ' assign "". The value goes to the model without a length check against the
            ' MaxLength of 10 on the attribute.
            If Not value Is Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.Contact2Title
                    If ChangePropertyValue(ItemModel.Contact2Title, value, NameOf(Contact2Title)) Then
                        RaisePropertyChanged(NameOf(Contact2Title))
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(NameOf(Contact2Title), oldValue, True)
                End If
            End If
        End Set
    End Property

#End Region

#Region "Label"
    ''' <summary>
    ''' Public accessor to (localised, if lang file exists and property has been entered into language system) 
    ''' property Contact2Title label
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads ReadOnly Property Contact2Title_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Contact2Title", result) = False Then
                ' The fallback label is used when neither the hook nor the language file
                ' supplies one.
                result = XperiosLanguage.GetLanguageString(NameOf(Contact2Title), "Contact 2Title")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "Visible"
    ''' <summary>
    ''' Explicit get of visibility for the property Contact2Title
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Contact2Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Contact2Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ManuallyCheck
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In VB, Nothing = "" is True, so both a missing and an empty
                            ' title are hidden in View mode.
                            If Contact2Title = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ToolTip"
    ''' <summary>
    ''' Explicit get of Tool tip for the property Contact2Title
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Contact2Title_ToolTip As String
        Get
            Dim sResult As String = UserDefinedToolTip(NameOf(Contact2Title))
            If sResult = "" Then
                sResult = ""  ' Or dynamically run tooltip routines
            End If
            Return sResult
        End Get
    End Property

#End Region

#End Region

#Region "ContactShareInfoQuestionDate"

    ''' <summary>
    ''' Display text for the question date. It is empty when there is no date, unless the
    ''' formatting hook supplies text.
    ''' </summary>
    Public ReadOnly Property ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim result As String = ""
            ' When UserGetFormattedValue returns True, its text in result is used as is and
            ' the default format is skipped.
            If UserGetFormattedValue(NameOf(ContactShareInfoQuestionDate), result) = False Then
                ' With no date the result stays "".
                If ContactShareInfoQuestionDate Is Nothing = False Then
                    ' Day, abbreviated month, two-digit year. Day 5, month 3, a year ending in
                    ' 24 gives "05-Mar-24" under an English UI culture. Month names follow
                    ' CurrentUICulture, not CurrentCulture.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactShareInfoQuestionDate)
                End If
            End If
            Return result
        End Get
    End Property

#Region "ContactShareInfoQuestionDate"
    ''' <summary>Provide access to ContactShareInfoQuestionDate within the model</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLine", "ContactShareInfoQuestionDate")>
    Public Property ContactShareInfoQuestionDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder only. The string is converted implicitly to Date? for
                ' display.
                Return "01-Jan-2000"
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns the stored date, or Nothing when the model holds none.
                    If ItemModel.ContactShareInfoQuestionDate Is Nothing = False Then
                        Return ItemModel.ContactShareInfoQuestionDate
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Date?)
            ' With no model the assignment is dropped and no flags are set.
            If ItemModel IsNot Nothing Then
                ' Old value kept for PropertyModified before the model is overwritten.
                Dim oldValue As Date? = ItemModel.ContactShareInfoQuestionDate
                If ChangePropertyValue(ItemModel.ContactShareInfoQuestionDate, value, NameOf(ContactShareInfoQuestionDate)) Then
                    RaisePropertyChanged(NameOf(ContactShareInfoQuestionDate))
                    ' _Formatted and _Visible both derive from the date, so bindings on them
                    ' are refreshed with it.
                    RaisePropertyChanged(NameOf(ContactShareInfoQuestionDate) & "_Formatted")
                    RaisePropertyChanged(NameOf(ContactShareInfoQuestionDate) & "_Visible")
                End If
                ' The flags are set even when the date is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(ContactShareInfoQuestionDate), oldValue, True)
            End If
        End Set
    End Property

#End Region

#Region "Label"
    ''' <summary>
    ''' Public accessor to (localised, if lang file exists and property has been entered into language system) 
    ''' property ContactShareInfoQuestionDate label
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads ReadOnly Property ContactShareInfoQuestionDate_Label As String
        Get
            Dim result As String = ""
            ' The literal key must match the property name used in the language lookup on the
            ' next line.
            If UserGetLabelDsc("ContactShareInfoQuestionDate", result) = False Then
                result = XperiosLanguage.GetLanguageString(NameOf(ContactShareInfoQuestionDate), "Contact Share Info Question Date")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "CheckBox"
    ''' <summary>Provide access to the optional [ContactShareInfoQuestionDate] as a boolean value. If
    '''  [ContactShareInfoQuestionDate] has not been initialised, then this property
    '''  will return false. If it has (no matter what value it contains), then
    '''  this property will return true. By setting this property to true,
    '''  the [ContactShareInfoQuestionDate] is initialised and set to the default
    '''  value. Setting this value to false sets the [ContactShareInfoQuestionDate] to
    '''  nothing (and therefore disabling it).</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ContactShareInfoQuestionDate_IsChecked As Boolean
        Get
            ' True whenever a date is stored, whatever the date is; False only for Nothing.
            Return Not ContactShareInfoQuestionDate Is Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean

            ' Records whether a date existed before the change, for PropertyModified below.
            oldValue = Not ContactShareInfoQuestionDate Is Nothing

            Dim newValue As Date?
            If value = True Then
                ' Checking stores today's local date with the time at midnight. This replaces
                ' any date already held, so setting True on an already-checked box resets the
                ' date to today.
                newValue = DateTime.Now.Date
            Else
                ' Unchecking clears the date to Nothing, which then hides it in View mode.
                newValue = Nothing
            End If
            ' The assignment goes through the ContactShareInfoQuestionDate setter. That setter
            ' flags the model and parent list and reports its own PropertyModified before the
            ' IsChecked notifications below.
            ContactShareInfoQuestionDate = newValue

            RaisePropertyChanged(NameOf(ContactShareInfoQuestionDate_IsChecked))
            ' Visibility depends on whether a date is held, so it is refreshed after every
            ' toggle.
            RaisePropertyChanged(NameOf(ContactShareInfoQuestionDate_Visible))
            ' Reported as a Boolean change, separate from the date change reported by the date
            ' setter.
            PropertyModified(NameOf(ContactShareInfoQuestionDate_IsChecked), oldValue, True)
        End Set
    End Property

#End Region

#Region "Visible"
    ''' <summary>
    ''' Explicit get of visibility for the optional [ContactShareInfoQuestionDate]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactShareInfoQuestionDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ManuallyCheck
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field is hidden when no date is held. In every
                            ' other mode it shows so a date can be entered.
                            If ContactShareInfoQuestionDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ToolTip"
    ''' <summary>
    ''' Explicit get of Tool tip for the property ContactShareInfoQuestionDate
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactShareInfoQuestionDate_ToolTip As String
        Get
            ' Only UserDefinedToolTip supplies text; an empty result stays empty.
            Dim sResult As String = UserDefinedToolTip(NameOf(ContactShareInfoQuestionDate))
            If sResult = "" Then
                sResult = ""  ' Or dynamically run tooltip routines
            End If
            Return sResult
        End Get
    End Property

#End Region

#End Region

#Region "Cost"

    ''' <summary>
    ''' Display text for Cost. A formatting hook result takes precedence.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim result As String = ""
            ' When UserGetFormattedValue returns True, its text is used unchanged.
            If UserGetFormattedValue(NameOf(Cost), result) = False Then
                ' Currency format in the current thread culture, not the UI culture used for
                ' the date. 12.5 shows as "£12.50" under en-GB and "$12.50" under en-US. A
                ' Cost of 0 still formats, for example "£0.00".
                result = String.Format("{0:c}", Cost)
            End If
            Return result
        End Get
    End Property

#Region "Cost"
    ''' <summary>Provide access to Cost within the model</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLine", "Cost")>
    Public Property Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder of 1.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Cost
                Else
                    ' With no model Cost reads as 0. In View mode that also hides the field.
                    Return 0
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                ' Old value captured before the model is written.
                Dim oldValue As Decimal = ItemModel.Cost
                If ChangePropertyValue(ItemModel.Cost, value, NameOf(Cost)) Then
                    RaisePropertyChanged(NameOf(Cost))
                    ' Cost_Formatted derives from Cost, so its binding is refreshed on a
                    ' change.
                    RaisePropertyChanged(NameOf(Cost) & "_Formatted")
                End If
                ' The flags are set even when the amount is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(Cost), oldValue, True)
            End If
        End Set
    End Property

#End Region

#Region "Label"
    ''' <summary>
    ''' Public accessor to (localised, if lang file exists and property has been entered into language system) 
    ''' property Cost label
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads ReadOnly Property Cost_Label As String
        Get
            Dim result As String = ""
            ' The literal key must match the property name.
            If UserGetLabelDsc("Cost", result) = False Then
                result = XperiosLanguage.GetLanguageString(NameOf(Cost), "Cost")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "Visible"
    ''' <summary>
    ''' Explicit get of visibility for the property Cost
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Cost))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ManuallyCheck
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A zero Cost is hidden in View mode, including a cost that really
                            ' is zero.
                            If Cost = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ToolTip"
    ''' <summary>
    ''' Explicit get of Tool tip for the property Cost
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Cost_ToolTip As String
        Get
            ' Only UserDefinedToolTip supplies text; an empty result stays empty.
            Dim sResult As String = UserDefinedToolTip(NameOf(Cost))
            If sResult = "" Then
                sResult = ""  ' Or dynamically run tooltip routines
            End If
            Return sResult
        End Get
    End Property

#End Region

#End Region

#Region "CurrentLevel"

#Region "CurrentLevel"
    ''' <summary>Provide access to CurrentLevel within the model</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLine", "CurrentLevel", MaxLength:=500)>
    Public Property CurrentLevel As String
        Get
            ' The designer shows placeholder text instead of model data.
            If Bootstrapper.IsDesignMode Then
                Return "(CurrentLevel Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.CurrentLevel
                Else
                    ' With no model the level is Nothing, which the View-mode rule treats as
                    ' empty.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored and the stored level is kept; assign "" to clear
            ' it. The value goes to the model without a length check against the MaxLength of
            ' 500 on the attribute.
            If Not value Is Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.CurrentLevel
                    If ChangePropertyValue(ItemModel.CurrentLevel, value, NameOf(CurrentLevel)) Then
                        RaisePropertyChanged(NameOf(CurrentLevel))
                    End If
                    ' The flags are set even when the text is unchanged.
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(NameOf(CurrentLevel), oldValue, True)
                End If
            End If
        End Set
    End Property

#End Region

#Region "Label"
    ''' <summary>
    ''' Public accessor to (localised, if lang file exists and property has been entered into language system) 
    ''' property CurrentLevel label
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads ReadOnly Property CurrentLevel_Label As String
        Get
            Dim result As String = ""
            ' The literal key must match the property name used in the language lookup.
            If UserGetLabelDsc("CurrentLevel", result) = False Then
                result = XperiosLanguage.GetLanguageString(NameOf(CurrentLevel), "Current Level")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "Visible"
    ''' <summary>
    ''' Explicit get of visibility for the property CurrentLevel
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CurrentLevel))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ManuallyCheck
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing and "" both compare equal to "" in VB, so either hides
                            ' the level in View mode.
                            If CurrentLevel = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ToolTip"
    ''' <summary>
    ''' Explicit get of Tool tip for the property CurrentLevel
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CurrentLevel_ToolTip As String
        Get
            ' Only UserDefinedToolTip supplies text; an empty result stays empty.
            Dim sResult As String = UserDefinedToolTip(NameOf(CurrentLevel))
            If sResult = "" Then
                sResult = ""  ' Or dynamically run tooltip routines
            End If
            Return sResult
        End Get
    End Property

#End Region

#End Region

#Region "DelegateQty"

#Region "DelegateQty"
    ''' <summary>Provide access to DelegateQty within the model</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLine", "DelegateQty")>
    Public Property DelegateQty As Integer
        Get
            ' Designer placeholder of 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DelegateQty
                Else
                    ' With no model the count reads 0 and is hidden in View mode.
                    Return 0
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                ' Old count captured before the model is written.
                Dim oldValue As Integer = ItemModel.DelegateQty
                If ChangePropertyValue(ItemModel.DelegateQty, value, NameOf(DelegateQty)) Then
                    RaisePropertyChanged(NameOf(DelegateQty))
                End If
                ' The flags are set even when the count is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(DelegateQty), oldValue, True)
            End If
        End Set
    End Property

#End Region

#Region "Label"
    ''' <summary>
    ''' Public accessor to (localised, if lang file exists and property has been entered into language system) 
    ''' property DelegateQty label
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads ReadOnly Property DelegateQty_Label As String
        Get
            Dim result As String = ""
            ' The literal key must match the property name.
            If UserGetLabelDsc("DelegateQty", result) = False Then
                result = XperiosLanguage.GetLanguageString(NameOf(DelegateQty), "Delegate Qty")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "Visible"
    ''' <summary>
    ''' Explicit get of visibility for the property DelegateQty
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DelegateQty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DelegateQty))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ManuallyCheck
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A count of 0 is hidden in View mode; every other mode always
                            ' shows it.
                            If DelegateQty = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ToolTip"
    ''' <summary>
    ''' Explicit get of Tool tip for the property DelegateQty
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DelegateQty_ToolTip As String
        Get
            ' Only UserDefinedToolTip supplies text; an empty result stays empty.
            Dim sResult As String = UserDefinedToolTip(NameOf(DelegateQty))
            If sResult = "" Then
                sResult = ""  ' Or dynamically run tooltip routines
            End If
            Return sResult
        End Get
    End Property

#End Region

#End Region

#Region "DelegateType1Qty"

#Region "DelegateType1Qty"
    ''' <summary>Provide access to DelegateType1Qty within the model</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLine", "DelegateType1Qty")>
    Public Property DelegateType1Qty As Integer
        Get
            ' Designer placeholder of 1. With no model the count reads 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DelegateType1Qty
                Else
                    Return 0
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                ' Old count captured before the model is written.
                Dim oldValue As Integer = ItemModel.DelegateType1Qty
                If ChangePropertyValue(ItemModel.DelegateType1Qty, value, NameOf(DelegateType1Qty)) Then
                    RaisePropertyChanged(NameOf(DelegateType1Qty))
                End If
                ' The flags are set even when the count is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(DelegateType1Qty), oldValue, True)
            End If
        End Set
    End Property

#End Region

#Region "Label"
    ''' <summary>
    ''' Public accessor to (localised, if lang file exists and property has been entered into language system) 
    ''' property DelegateType1Qty label
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads ReadOnly Property DelegateType1Qty_Label As String
        Get
            Dim result As String = ""
            ' The literal key must match the property name.
            If UserGetLabelDsc("DelegateType1Qty", result) = False Then
                result = XperiosLanguage.GetLanguageString(NameOf(DelegateType1Qty), "Delegate Type 1Qty")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "Visible"
    ''' <summary>
    ''' Explicit get of visibility for the property DelegateType1Qty
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DelegateType1Qty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DelegateType1Qty))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ManuallyCheck
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A count of 0 is hidden in View mode.
                            If DelegateType1Qty = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ToolTip"
    ''' <summary>
    ''' Explicit get of Tool tip for the property DelegateType1Qty
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DelegateType1Qty_ToolTip As String
        Get
            Dim sResult As String = UserDefinedToolTip(NameOf(DelegateType1Qty))
            If sResult = "" Then
                sResult = ""  ' Or dynamically run tooltip routines
            End If
            Return sResult
        End Get
    End Property

#End Region

#End Region

#Region "DelegateType2Qty"

#Region "DelegateType2Qty"
    ''' <summary>Provide access to DelegateType2Qty within the model</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLine", "DelegateType2Qty")>
    Public Property DelegateType2Qty As Integer
        Get
            ' Designer placeholder of 1. With no model the count reads 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DelegateType2Qty
                Else
                    Return 0
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                ' Old count captured before the model is written.
                Dim oldValue As Integer = ItemModel.DelegateType2Qty
                If ChangePropertyValue(ItemModel.DelegateType2Qty, value, NameOf(DelegateType2Qty)) Then
                    RaisePropertyChanged(NameOf(DelegateType2Qty))
                End If
                ' The flags are set even when the count is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(DelegateType2Qty), oldValue, True)
            End If
        End Set
    End Property

#End Region

#Region "Label"
    ''' <summary>
    ''' Public accessor to (localised, if lang file exists and property has been entered into language system) 
    ''' property DelegateType2Qty label
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads ReadOnly Property DelegateType2Qty_Label As String
        Get
            Dim result As String = ""
            ' The literal key must match the property name.
            If UserGetLabelDsc("DelegateType2Qty", result) = False Then
                result = XperiosLanguage.GetLanguageString(NameOf(DelegateType2Qty), "Delegate Type 2Qty")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "Visible"
    ''' <summary>
    ''' Explicit get of visibility for the property DelegateType2Qty
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DelegateType2Qty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DelegateType2Qty))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ManuallyCheck
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A count of 0 is hidden in View mode.
                            If DelegateType2Qty = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ToolTip"
    ''' <summary>
    ''' Explicit get of Tool tip for the property DelegateType2Qty
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DelegateType2Qty_ToolTip As String
        Get
            Dim sResult As String = UserDefinedToolTip(NameOf(DelegateType2Qty))
            If sResult = "" Then
                sResult = ""  ' Or dynamically run tooltip routines
            End If
            Return sResult
        End Get
    End Property

#End Region

#End Region

#Region "DelegateType3Qty"

#Region "DelegateType3Qty"
    ''' <summary>Provide access to DelegateType3Qty within the model</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLine", "DelegateType3Qty")>
    Public Property DelegateType3Qty As Integer
        Get
            ' Designer placeholder of 1. With no model the count reads 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DelegateType3Qty
                Else
                    Return 0
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                ' Old count captured before the model is written.
                Dim oldValue As Integer = ItemModel.DelegateType3Qty
                If ChangePropertyValue(ItemModel.DelegateType3Qty, value, NameOf(DelegateType3Qty)) Then
                    RaisePropertyChanged(NameOf(DelegateType3Qty))
                End If
                ' The flags are set even when the count is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(DelegateType3Qty), oldValue, True)
            End If
        End Set
    End Property

#End Region

#Region "Label"
    ''' <summary>
    ''' Public accessor to (localised, if lang file exists and property has been entered into language system) 
    ''' property DelegateType3Qty label
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads ReadOnly Property DelegateType3Qty_Label As String
        Get
            Dim result As String = ""
            ' The literal key must match the property name.
            If UserGetLabelDsc("DelegateType3Qty", result) = False Then
                result = XperiosLanguage.GetLanguageString(NameOf(DelegateType3Qty), "Delegate Type 3Qty")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "Visible"
    ''' <summary>
    ''' Explicit get of visibility for the property DelegateType3Qty
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DelegateType3Qty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DelegateType3Qty))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ManuallyCheck
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A count of 0 is hidden in View mode.
                            If DelegateType3Qty = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ToolTip"
    ''' <summary>
    ''' Explicit get of Tool tip for the property DelegateType3Qty
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DelegateType3Qty_ToolTip As String
        Get
            Dim sResult As String = UserDefinedToolTip(NameOf(DelegateType3Qty))
            If sResult = "" Then
                sResult = ""  ' Or dynamically run tooltip routines
            End If
            Return sResult
        End Get
    End Property

#End Region

#End Region

#Region "DelegateType4Qty"

#Region "DelegateType4Qty"
    ''' <summary>Provide access to DelegateType4Qty within the model</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLine", "DelegateType4Qty")>
    Public Property DelegateType4Qty As Integer
        Get
            ' Designer placeholder of 1. With no model the count reads 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DelegateType4Qty
                Else
                    Return 0
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                ' Old count captured before the model is written.
                Dim oldValue As Integer = ItemModel.DelegateType4Qty
                If ChangePropertyValue(ItemModel.DelegateType4Qty, value, NameOf(DelegateType4Qty)) Then
                    RaisePropertyChanged(NameOf(DelegateType4Qty))
                End If
                ' The flags are set even when the count is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(DelegateType4Qty), oldValue, True)
            End If
        End Set
    End Property

#End Region

#Region "Label"
    ''' <summary>
    ''' Public accessor to (localised, if lang file exists and property has been entered into language system) 
    ''' property DelegateType4Qty label
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads ReadOnly Property DelegateType4Qty_Label As String
        Get
            Dim result As String = ""
            ' The literal key must match the property name; the language lookup on the next
            ' line uses NameOf.
            If UserGetLabelDsc("DelegateType4Qty", result) = False Then
                result = XperiosLanguage.GetLanguageString(NameOf(DelegateType4Qty), "Delegate Type 4Qty")
            End If
            Return result
        End Get
    End Property

#End Region

#End Region

#End Region

#End Region

#Region "Constructors/Destructor..."


#End Region

End Class
