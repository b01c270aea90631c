' Exposes the fields of one configuration record to a bound view. Each field gets a value property
' that reads from and writes to ItemModel, plus Label, Visible and ToolTip companions; coded
' fields also get a Formatted text and a Visible flag per option. Every companion first asks a
' user-level hook (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip,
' UserGetFormattedValue) and falls back to built-in defaults only when that hook does not decide.
' A write goes through ChangePropertyValue, raises change notifications for the field and any
' derived display property, and then reports the old value to PropertyModified. Value getters
' return a placeholder in design mode and a type default when no ItemModel is loaded.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

    Public ReadOnly Property AutoGenerateIndirectTuitionCreditAfterDays_Visible As Boolean
        Get

            ' The user-level rule decides first. Hide returns False and Show returns True without
            ' looking at ViewMode. Notspecified has an empty branch, so control drops to the
            ' ViewMode test below. Any other result hides the field.
            Select Case UserCodeCheckVisibility("AutoGenerateIndirectTuitionCreditAfterDays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            ' In Add and Edit the field stays visible so it can be entered. In View mode a zero
            ' hides it: a value of 0 returns False, while 5 falls through to Return True.
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Add, TortenixCoreEnums.ViewModeEnum.Edit
                Case TortenixCoreEnums.ViewModeEnum.View
                    If AutoGenerateIndirectTuitionCreditAfterDays = 0 Then
                        Return False
                    End If
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property AutoGenerateIndirectTuitionCreditAfterDays_ToolTip As String
        Get
            ' A user-defined tooltip wins. VB's = operator treats Nothing as equal to "", so a
            ' Nothing result also falls back to the language lookup. That lookup is keyed by the
            ' field name plus "_ToolTip" and uses the English text as its default.
            Dim toolTip As String = UserDefinedToolTip("AutoGenerateIndirectTuitionCreditAfterDays")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AutoGenerateIndirectTuitionCreditAfterDays_ToolTip", "Enter Auto Generate Indirect Tuition Credit After Days")
            End If

            Return toolTip
        End Get
    End Property


    ''' <summary>
    ''' The VSEditor attribute names the tblConfiguration table and the AutoGenerateRefunds column
    ''' for this property.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "AutoGenerateRefunds")> _
    Public Property AutoGenerateRefunds As Boolean
        Get
            ' Design mode returns a fixed False so a designer can render the binding without any
            ' loaded model.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AutoGenerateRefunds
            Else
                ' Nothing converts to False for a Boolean, so with no model loaded this reads the
                ' same as an unset flag.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Without a model the assignment is dropped silently: no notification is raised and
            ' PropertyModified is not called.
            If ItemModel Is Nothing Then Exit Property
            ' The prior value is captured before ChangePropertyValue runs so that PropertyModified
            ' can be told what the field held before this assignment.
            Dim currentValue = ItemModel.AutoGenerateRefunds
            ' PropertyChanged is raised only when ChangePropertyValue reports True, so assigning
            ' the value already held does not notify bindings.
            If ChangePropertyValue(ItemModel.AutoGenerateRefunds, value, "AutoGenerateRefunds") Then
                RaisePropertyChanged("AutoGenerateRefunds")

            End If
            ' This call sits outside the If, so PropertyModified runs on every assignment that
            ' reaches here, whether or not ChangePropertyValue reported a change.
            PropertyModified(Of Boolean)("AutoGenerateRefunds", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property AutoGenerateRefunds_Label As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc may supply the label through its second argument and return True.
            ' Otherwise the language string keyed by the bare field name is used, with the spaced
            ' English name as its default.
            If Not UserGetLabelDsc("AutoGenerateRefunds", label) Then
                label = XperiosLanguage.GetLanguageString("AutoGenerateRefunds", "Auto Generate Refunds")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property AutoGenerateRefunds_Visible As Boolean
        Get


            ' The same user-rule gate as the other Visible properties applies: Hide, Show, or
            ' Notspecified falling through to the mode check.
            Select Case UserCodeCheckVisibility("AutoGenerateRefunds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select


            ' Every mode listed has an empty body and no mode hides this flag, so once the user
            ' rule is Notspecified the field is always shown.
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Add, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.View
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property AutoGenerateRefunds_ToolTip As String
        Get
            ' The tooltip falls back to language key "AutoGenerateRefunds_ToolTip" when no user
            ' text is defined.
            Dim toolTip As String = UserDefinedToolTip("AutoGenerateRefunds")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AutoGenerateRefunds_ToolTip", "Enter Auto Generate Refunds")
            End If

            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute names the tblConfiguration table and the AutoReAllocateOverPayments
    ''' column.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "AutoReAllocateOverPayments")> _
    Public Property AutoReAllocateOverPayments As Boolean
        Get
            ' As with the other Boolean flags, the getter returns False both in design mode and
            ' when no model is loaded.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AutoReAllocateOverPayments
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' The setter has no model guard beyond this line. A Boolean cannot be Nothing, so only
            ' a missing ItemModel stops the write.
            If ItemModel Is Nothing Then Exit Property
            Dim currentValue = ItemModel.AutoReAllocateOverPayments
            If ChangePropertyValue(ItemModel.AutoReAllocateOverPayments, value, "AutoReAllocateOverPayments") Then
                RaisePropertyChanged("AutoReAllocateOverPayments")

            End If
            ' PropertyModified receives the value read before the change, even when
            ' ChangePropertyValue left the model unchanged.
            PropertyModified(Of Boolean)("AutoReAllocateOverPayments", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property AutoReAllocateOverPayments_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AutoReAllocateOverPayments", label) Then
                label = XperiosLanguage.GetLanguageString("AutoReAllocateOverPayments", "Auto Re Allocate Over Payments")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property AutoReAllocateOverPayments_Visible As Boolean
        Get


            ' The user rule can force this flag shown or hidden. Only Notspecified lets the
            ' default apply.
            Select Case UserCodeCheckVisibility("AutoReAllocateOverPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select


            ' This flag is never hidden by mode, because a False value is still meaningful to
            ' display.
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Add, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.View
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property AutoReAllocateOverPayments_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("AutoReAllocateOverPayments")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AutoReAllocateOverPayments_ToolTip", "Enter Auto Re Allocate Over Payments")
            End If

            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute names the tblConfiguration table and the BillSchoolsByFinancialYear
    ''' column.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "BillSchoolsByFinancialYear")> _
    Public Property BillSchoolsByFinancialYear As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.BillSchoolsByFinancialYear
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Assignments are ignored until an ItemModel is present.
            If ItemModel Is Nothing Then Exit Property
            Dim currentValue = ItemModel.BillSchoolsByFinancialYear
            ' Only a reported change notifies the bound view. Unlike the coded fields, this flag
            ' has no derived Formatted property to refresh.
            If ChangePropertyValue(ItemModel.BillSchoolsByFinancialYear, value, "BillSchoolsByFinancialYear") Then
                RaisePropertyChanged("BillSchoolsByFinancialYear")

            End If
            PropertyModified(Of Boolean)("BillSchoolsByFinancialYear", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property BillSchoolsByFinancialYear_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("BillSchoolsByFinancialYear", label) Then
                label = XperiosLanguage.GetLanguageString("BillSchoolsByFinancialYear", "Bill Schools By Financial Year")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property BillSchoolsByFinancialYear_Visible As Boolean
        Get


            ' Show returns True at once, skipping the mode check below. Notspecified continues to
            ' it.
            Select Case UserCodeCheckVisibility("BillSchoolsByFinancialYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select


            ' This Select does nothing for any listed mode, so the result is True whenever the
            ' user rule is Notspecified.
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Add, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.View
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property BillSchoolsByFinancialYear_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("BillSchoolsByFinancialYear")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("BillSchoolsByFinancialYear_ToolTip", "Enter Bill Schools By Financial Year")
            End If

            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries MaxLength 128 alongside the table and column names.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)> _
    Public Property BusinessName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer sees the literal placeholder text instead of a blank field.
                Return "(BusinessName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.BusinessName
            Else
                ' With no model this returns "" rather than Nothing, so bound text and the
                ' View-mode test in BusinessName_Visible both see an empty string.
                Return ""
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment leaves the model untouched and skips PropertyModified. To clear
            ' the name, assign "" instead.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim currentValue = ItemModel.BusinessName
            If ChangePropertyValue(ItemModel.BusinessName, value, "BusinessName") Then
                RaisePropertyChanged("BusinessName")

            End If
            ' PropertyModified is typed as String and gets the stored name from before the
            ' assignment.
            PropertyModified(Of String)("BusinessName", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property BusinessName_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("BusinessName", label) Then
                label = XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property BusinessName_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("BusinessName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            ' In View mode an empty name hides the field; a name such as "Acme" keeps it shown.
            ' Add and Edit always show it.
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Add, TortenixCoreEnums.ViewModeEnum.Edit
                Case TortenixCoreEnums.ViewModeEnum.View
                    If BusinessName = "" Then
                        Return False
                    End If
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property BusinessName_ToolTip As String
        Get
            ' Tooltip resolution follows the same user-then-language order as the other fields.
            Dim toolTip As String = UserDefinedToolTip("BusinessName")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("BusinessName_ToolTip", "Enter Business Name")
            End If

            Return toolTip
        End Get
    End Property

    Public ReadOnly Property CalculateTeacherTravel_Formatted As String
        Get
            Dim value As String = ""
            ' If UserGetFormattedValue supplies text and returns True, that text is returned as
            ' is. Otherwise the stored code is mapped to fixed English text, which is not passed
            ' through XperiosLanguage.
            If Not UserGetFormattedValue("CalculateTeacherTravel", value) Then

                ' CalculateTeacherTravel is a nullable Byte. Nothing makes each Case comparison
                ' Nothing, which counts as no match, so it lands in Case Else and returns "". Any
                ' code above 2 does the same; for example, 3 gives "".
                Select Case CalculateTeacherTravel
                    Case 0
                        Return "None"
                    Case 1
                        Return "Home to Home"
                    Case 2
                        Return "Travel Base to Travel Base"
                    Case Else
                        Return ""
                End Select
            End If

            Return value
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "CalculateTeacherTravel")> _
    Public Property CalculateTeacherTravel As System.Nullable(Of Byte)
        Get
            If Bootstrapper.IsDesignMode Then
                ' New Byte() yields 0, so in the designer the Formatted text reads "None".
                Return New Byte()
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CalculateTeacherTravel
            Else
                ' With no model the nullable getter returns Nothing, which the Formatted property
                ' turns into "".
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of Byte))
            ' Nothing cannot be written back through this setter. A null assignment exits before
            ' any change, notification or PropertyModified call.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim currentValue As System.Nullable(Of Byte) = ItemModel.CalculateTeacherTravel
            ' value.Value is unwrapped only after the Nothing check above, so it always holds a
            ' Byte here.
            If ChangePropertyValue(ItemModel.CalculateTeacherTravel, value.Value, "CalculateTeacherTravel") Then
                RaisePropertyChanged("CalculateTeacherTravel")
                ' The Formatted text is derived from this code, so it is notified as well;
                ' otherwise a bound label would keep showing the old option name.
                RaisePropertyChanged("CalculateTeacherTravel_Formatted")
            End If
            ' The prior value is reported as a nullable Byte and may be Nothing if the model held
            ' none.
            PropertyModified(Of System.Nullable(Of Byte))("CalculateTeacherTravel", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property CalculateTeacherTravel_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CalculateTeacherTravel", label) Then
                label = XperiosLanguage.GetLanguageString("CalculateTeacherTravel", "Calculate Teacher Travel")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property CalculateTeacherTravel_Visible As Boolean
        Get


            ' The field itself is gated by the user rule. The three option Visible properties
            ' below are checked independently of this result.
            Select Case UserCodeCheckVisibility("CalculateTeacherTravel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select


            ' No mode hides the field, including View mode with a code of 0.
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Add, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.View
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property CalculateTeacherTravel_None_Visible As Boolean
        Get

            ' Each option has its own user-rule key, formed from the field name and the option.
            ' Only Hide, or an unrecognised result, removes the option. Notspecified and Show both
            ' leave it visible in every mode.
            Select Case UserCodeCheckVisibility("CalculateTeacherTravel_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property CalculateTeacherTravel_HomeToHome_Visible As Boolean
        Get

            ' This is the visibility gate for the option that formats as "Home to Home" (code 1).
            Select Case UserCodeCheckVisibility("CalculateTeacherTravel_HomeToHome")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property CalculateTeacherTravel_TravelBaseToTravelBase_Visible As Boolean
        Get

            ' This is the visibility gate for the option that formats as "Travel Base to Travel
            ' Base" (code 2).
            Select Case UserCodeCheckVisibility("CalculateTeacherTravel_TravelBaseToTravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property CalculateTeacherTravel_ToolTip As String
        Get
            ' When no user tooltip is set, the language key "CalculateTeacherTravel_ToolTip"
            ' supplies the text.
            Dim toolTip As String = UserDefinedToolTip("CalculateTeacherTravel")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("CalculateTeacherTravel_ToolTip", "Enter Calculate Teacher Travel")
            End If

            Return toolTip
        End Get
    End Property

    Public ReadOnly Property CalculationOrder_Formatted As String
        Get
            Dim value As String = ""
            ' A user-formatted value takes priority. The built-in mapping covers codes 1 to 3
            ' only.
            If Not UserGetFormattedValue("CalculationOrder", value) Then

                ' Code 2 gives "Option 2". A 0, a Nothing, or any code above 3 matches no Case and
                ' returns "".
                Select Case CalculationOrder
                    Case 1
                        Return "Option 1"
                    Case 2
                        Return "Option 2"
                    Case 3
                        Return "Option 3"
                    Case Else
                        Return ""
                End Select
            End If

            Return value
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "CalculationOrder")> _
    Public Property CalculationOrder As System.Nullable(Of Integer)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, so the designer shows "Option 1" in the Formatted text.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CalculationOrder
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of Integer))
            ' Null assignments are dropped, as with the other nullable field, so the setter can
            ' never store Nothing.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim currentValue As System.Nullable(Of Integer) = ItemModel.CalculationOrder
            If ChangePropertyValue(ItemModel.CalculationOrder, value.Value, "CalculationOrder") Then
                RaisePropertyChanged("CalculationOrder")
                ' CalculationOrder_Formatted is refreshed together with the code it is derived
                ' from.
                RaisePropertyChanged("CalculationOrder_Formatted")
            End If
            PropertyModified(Of System.Nullable(Of Integer))("CalculationOrder", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property CalculationOrder_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CalculationOrder", label) Then
                label = XperiosLanguage.GetLanguageString("CalculationOrder", "Calculation Order")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property CalculationOrder_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("CalculationOrder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Add, TortenixCoreEnums.ViewModeEnum.Edit
                Case TortenixCoreEnums.ViewModeEnum.View
                    ' CalculationOrder is nullable. A 0 hides the field in View mode. A Nothing
                    ' makes the comparison Nothing, which If treats as False, so the field stays
                    ' visible with an empty Formatted text.
                    If CalculationOrder = 0 Then
                        Return False
                    End If
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property CalculationOrder_IUSMRBD_Visible As Boolean
        Get

            ' The option keys are used exactly as written. As with the travel options, only the
            ' user rule controls each one, with no ViewMode check.
            Select Case UserCodeCheckVisibility("CalculationOrder_IUSMRBD")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property CalculationOrder_IURBSMD_Visible As Boolean
        Get

            ' This follows the same user-rule-only gate as the option above, under its own key.
            Select Case UserCodeCheckVisibility("CalculationOrder_IURBSMD")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property CalculationOrder_IRBSMUD_Visible As Boolean
        Get

            ' This follows the same user-rule-only gate, under the third option key.
            Select Case UserCodeCheckVisibility("CalculationOrder_IRBSMUD")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property CalculationOrder_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("CalculationOrder")
            If toolTip = "" Then
                ' Unlike most tooltips here, the default text describes the purpose of the choice
                ' rather than repeating "Enter" plus the field name.
                toolTip = XperiosLanguage.GetLanguageString("CalculationOrder_ToolTip", "Select the Order you would like your Package tuition calculated")
            End If

            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute maps this Byte property to the ChildResponsibilityAge column of
    ''' tblConfiguration.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "ChildResponsibilityAge")> _
    Public Property ChildResponsibilityAge As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1 rather than 0.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ChildResponsibilityAge
            Else
                ' Nothing converts to 0 for a Byte, so with no model the age reads as 0.
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            ' A Byte is never Nothing, so only a missing model blocks the assignment.
            If ItemModel Is Nothing Then Exit Property
            Dim currentValue = ItemModel.ChildResponsibilityAge
            If ChangePropertyValue(ItemModel.ChildResponsibilityAge, value, "ChildResponsibilityAge") Then
                RaisePropertyChanged("ChildResponsibilityAge")

            End If
            PropertyModified(Of Byte)("ChildResponsibilityAge", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property ChildResponsibilityAge_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ChildResponsibilityAge", label) Then
                label = XperiosLanguage.GetLanguageString("ChildResponsibilityAge", "Child Responsibility Age")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ChildResponsibilityAge_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ChildResponsibilityAge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select


            ' A zero age is still shown in View mode, because no mode branch tests the value.
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Add, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.View
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property ChildResponsibilityAge_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ChildResponsibilityAge")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ChildResponsibilityAge_ToolTip", "Enter Child Responsibility Age")
            End If

            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the tblConfiguration table and the CombineInvoices column.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "CombineInvoices")> _
    Public Property CombineInvoices As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                ' The stored flag is returned whenever a model is loaded outside design mode.
                Return ItemModel.CombineInvoices
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Without a model nothing is stored and nothing is reported.
            If ItemModel Is Nothing Then Exit Property
            Dim currentValue = ItemModel.CombineInvoices
            If ChangePropertyValue(ItemModel.CombineInvoices, value, "CombineInvoices") Then
                RaisePropertyChanged("CombineInvoices")

            End If
            PropertyModified(Of Boolean)("CombineInvoices", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property CombineInvoices_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CombineInvoices", label) Then
                label = XperiosLanguage.GetLanguageString("CombineInvoices", "Combine Invoices")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property CombineInvoices_Visible As Boolean
        Get


            ' Show forces the field visible even in View mode, and Hide forces it hidden.
            Select Case UserCodeCheckVisibility("CombineInvoices")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select


            ' No mode hides this flag, so Notspecified always ends in True.
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Add, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.View
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property CombineInvoices_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("CombineInvoices")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("CombineInvoices_ToolTip", "Enter Combine Invoices")
            End If

            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the tblConfiguration table and the CombineSLAs column.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "CombineSLAs")> _
    Public Property CombineSLAs As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CombineSLAs
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim currentValue = ItemModel.CombineSLAs
            ' The change notification depends on ChangePropertyValue's result, but the
            ' PropertyModified call below does not.
            If ChangePropertyValue(ItemModel.CombineSLAs, value, "CombineSLAs") Then
                RaisePropertyChanged("CombineSLAs")

            End If
            PropertyModified(Of Boolean)("CombineSLAs", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property CombineSLAs_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CombineSLAs", label) Then
                label = XperiosLanguage.GetLanguageString("CombineSLAs", "Combine SLAs")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property CombineSLAs_Visible As Boolean
        Get


            ' The standard user-rule gate applies: any value other than Show or Notspecified hides
            ' the field.
            Select Case UserCodeCheckVisibility("CombineSLAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select


            ' This Select is empty for all listed modes and leaves the default of visible.
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Add, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.View
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property CombineSLAs_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("CombineSLAs")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("CombineSLAs_ToolTip", "Enter Combine SLAs")
            End If

            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries MaxLength 50 alongside the table and column names.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblConfiguration", "CompanyNo", MaxLength:=50)> _
    Public Property CompanyNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CompanyNo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CompanyNo
            Else
                ' Returning "" with no model lets the View-mode test in CompanyNo_Visible hide the
                ' field.
                Return ""
            End If
        End Get
        Set(value As String)
            ' Nothing is rejected here just as for BusinessName, so a null cannot clear the stored
            ' number.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim currentValue = ItemModel.CompanyNo
            If ChangePropertyValue(ItemModel.CompanyNo, value, "CompanyNo") Then
                RaisePropertyChanged("CompanyNo")

            End If
            ' The prior number, possibly "", is passed to PropertyModified after every accepted
            ' assignment.
            PropertyModified(Of String)("CompanyNo", currentValue, True)
        End Set
    End Property

    Public ReadOnly Property CompanyNo_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CompanyNo", label) Then
                label = XperiosLanguage.GetLanguageString("CompanyNo", "Company No")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property CompanyNo_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("CompanyNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select

            ' In View mode an empty company number hides the field; a value such as "12345" keeps
            ' it shown. Add and Edit always show it.
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Add, TortenixCoreEnums.ViewModeEnum.Edit
                Case TortenixCoreEnums.ViewModeEnum.View
                    If CompanyNo = "" Then
                        Return False
                    End If
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property CompanyNo_ToolTip As String
        Get
            ' The tooltip falls back to language key "CompanyNo_ToolTip" with the default "Enter
            ' Company No".
            Dim toolTip As String = UserDefinedToolTip("CompanyNo")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("CompanyNo_ToolTip", "Enter Company No")
            End If

            Return toolTip
        End Get
    End Property


End Class
