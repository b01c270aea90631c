' Exposes configuration settings held in ItemModel as bindable view-model properties, and adds a
' label, a tooltip and a visibility flag for each one. Getters return a sample value in design
' mode, an empty default when no model is loaded, and otherwise the model's value. Setters skip
' input when there is no model (and, for reference and nullable types, when the value is Nothing).
' They then pass the value to ChangePropertyValue, raise change notifications when it reports
' True, and report the field to PropertyModified along with its previous value. Label, tooltip,
' formatted-text and visibility lookups first ask a user hook (UserGetLabelDsc,
' UserDefinedToolTip, UserGetFormattedValue, UserCodeCheckVisibility). They fall back to
' XperiosLanguage strings or built-in rules only when the hook gives no answer.
Imports Tortenix.Xperios.Core
Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Tooltip pattern used throughout: UserDefinedToolTip may supply text for the field name. If
    ''' it returns an empty string (or Nothing, which VB's = treats as equal to ""), the text comes
    ''' from XperiosLanguage instead. That lookup uses the key "&lt;field&gt;_ToolTip" and an
    ''' English default.
    ''' </summary>
    Public ReadOnly Property DebtorOrganisationReminderPeriod_ToolTip() As String
        Get
            Dim ToolTip As String
            ToolTip = UserDefinedToolTip("DebtorOrganisationReminderPeriod")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DebtorOrganisationReminderPeriod_ToolTip", "Enter Debtor Organisation Reminder Period")
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblConfiguration", "DebtorReminderPeriod")> _
    Public Property DebtorReminderPeriod() As Integer
        Get
            ' The design-mode check comes before the model check, so a designer shows the sample
            ' value 1 even when no ItemModel exists.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' With no model loaded the getter returns 0 instead of failing. In Edit mode that 0
            ' also makes DebtorReminderPeriod_Visible hide the field.
            If ItemModel Is Nothing Then
                Return 0
            Else
                Return ItemModel.DebtorReminderPeriod
            End If
        End Get
        Set
            ' An Integer can never be Nothing, so only the model guard is needed here. A write
            ' with no model loaded is dropped without calling PropertyModified.
            If ItemModel Is Nothing Then Exit Property
            ' The previous value is read before ChangePropertyValue runs, so PropertyModified
            ' receives what the field held before this assignment.
            Dim old = ItemModel.DebtorReminderPeriod
            ' Listeners are notified only when ChangePropertyValue reports True.
            If ChangePropertyValue(ItemModel.DebtorReminderPeriod, value, "DebtorReminderPeriod") Then
                RaisePropertyChanged("DebtorReminderPeriod")
            End If
            ' This runs whether or not a change was reported, so assigning the current value again
            ' still calls PropertyModified for the field.
            PropertyModified("DebtorReminderPeriod", old, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets the label for DebtorReminderPeriod for use on a input label in the View.
    ''' </summary>

    Public ReadOnly Property DebtorReminderPeriod_Label() As String
        Get
            ' The label starts empty and UserGetLabelDsc gets the first chance to fill it. Its
            ' result is used only when the hook returns True. Otherwise the label comes from the
            ' language string keyed by the bare field name, with no "_Label" suffix.
            Dim result As String = ""
            If UserGetLabelDsc("DebtorReminderPeriod", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("DebtorReminderPeriod", "Debtor Reminder Period")
        End Get
    End Property
    Public ReadOnly Property DebtorReminderPeriod_Visible() As Boolean
        Get
            ' The hook's verdict wins: Hide gives False and Show gives True. Only Notspecified
            ' applies the built-in rule below. Any other value the hook returns falls through to
            ' the final Return False.
            Select Case UserCodeCheckVisibility("DebtorReminderPeriod")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The default rule hides an unset field only while editing. For example, a
                    ' period of 0 in Edit mode gives False, while 0 in any other view mode, or 7
                    ' in Edit mode, gives True.
                    If Me.ViewMode = ViewModes.Edit Then
                        If DebtorReminderPeriod = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DebtorReminderPeriod_ToolTip() As String
        Get
            Dim ToolTip As String
            ToolTip = UserDefinedToolTip("DebtorReminderPeriod")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DebtorReminderPeriod_ToolTip", "Enter Debtor Reminder Period")
            Return ToolTip
        End Get
    End Property
    <VSEditor("tblConfiguration", "DeliveryQuestionText", MaxLength:=4000)> _
    Public Property DeliveryQuestionText() As String
        Get
            ' In design mode the getter returns a placeholder string naming the field, so bound
            ' controls show which property they display.
            If Bootstrapper.IsDesignMode Then
                Return "(DeliveryQuestionText Value)"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.DeliveryQuestionText
            End If
        End Get
        Set
            ' Nothing is ignored, so binding cannot reset the text to Nothing. An empty string
            ' still passes through and is stored.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim old = ItemModel.DeliveryQuestionText
            ' ChangePropertyValue receives the model property itself together with the field name.
            ' Its True result is what decides whether RaisePropertyChanged fires.
            If ChangePropertyValue(ItemModel.DeliveryQuestionText, Value, "DeliveryQuestionText") Then
                RaisePropertyChanged("DeliveryQuestionText")
            End If
            PropertyModified("DeliveryQuestionText", old, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets the label for DeliveryQuestionText for use on a input label in the View.
    ''' </summary>

    Public ReadOnly Property DeliveryQuestionText_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DeliveryQuestionText", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("DeliveryQuestionText", "Delivery Question Text")
        End Get
    End Property
    Public ReadOnly Property DeliveryQuestionText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DeliveryQuestionText")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Edit Then
                        ' VB string equality treats Nothing as "", so in Edit mode both unset and
                        ' empty question text hide the field.
                        If DeliveryQuestionText = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DeliveryQuestionText_ToolTip() As String
        Get
            Dim ToolTip As String
            ToolTip = UserDefinedToolTip("DeliveryQuestionText")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DeliveryQuestionText_ToolTip", "Enter Delivery Question Text")
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblConfiguration", "DLInvoiceNoPrefix", MaxLength:=10)> _
    Public Property DLInvoiceNoPrefix() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DLInvoiceNoPrefix Value)"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.DLInvoiceNoPrefix
            End If
        End Get
        Set
            ' Same guard order as the other string setters: a Nothing value is rejected first,
            ' then a missing model. Neither case reaches PropertyModified.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim old = ItemModel.DLInvoiceNoPrefix
            If ChangePropertyValue(ItemModel.DLInvoiceNoPrefix, Value, "DLInvoiceNoPrefix") Then
                RaisePropertyChanged("DLInvoiceNoPrefix")
            End If
            PropertyModified("DLInvoiceNoPrefix", old, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets the label for DLInvoiceNoPrefix for use on a input label in the View.
    ''' </summary>

    Public ReadOnly Property DLInvoiceNoPrefix_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DLInvoiceNoPrefix", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("DLInvoiceNoPrefix", "DLInvoice No Prefix")
        End Get
    End Property
    Public ReadOnly Property DLInvoiceNoPrefix_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DLInvoiceNoPrefix")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Edit Then
                        ' As with the other string fields, both an empty prefix and a Nothing
                        ' prefix hide the field in Edit mode.
                        If DLInvoiceNoPrefix = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DLInvoiceNoPrefix_ToolTip() As String
        Get
            Dim ToolTip As String
            ToolTip = UserDefinedToolTip("DLInvoiceNoPrefix")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DLInvoiceNoPrefix_ToolTip", "Enter DLInvoice No Prefix")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' The formatted text is read-only, derived from EducationMode for display. A text from
    ''' UserGetFormattedValue takes precedence when that hook returns True.
    ''' </summary>
    Public ReadOnly Property EducationMode_Formatted() As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("EducationMode", Result) = True Then Return Result
            ' When EducationMode is Nothing, VB's lifted comparisons against each Case yield
            ' Nothing. Nothing counts as no match, so Case Else returns an empty string. An
            ' integer outside the three named members also lands in Case Else.
            Select Case Me.EducationMode
                Case Xperios.Models.ConfigurationModel.EducationModeEnum.MixedMode
                    Result = "Mixed Mode"
                Case Xperios.Models.ConfigurationModel.EducationModeEnum.AdultMode
                    Result = "Adult Mode"
                Case Xperios.Models.ConfigurationModel.EducationModeEnum.ChildMode
                    Result = "Child Mode"
                Case Else
                    Result = ""
            End Select
            Return Result
        End Get
    End Property
    <VSEditor("tblConfiguration", "EducationMode")> _
    Public Property EducationMode() As Nullable(Of Integer)
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.EducationMode
            End If
        End Get
        Set
            ' Value.Value is read only after the Nothing check, so it cannot throw here. A Nothing
            ' assignment is dropped instead of clearing the mode.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' The previous value is kept as a Nullable, so PropertyModified can receive Nothing
            ' when the model had no mode set.
            Dim old As Nullable(Of Integer) = ItemModel.EducationMode
            If ChangePropertyValue(ItemModel.EducationMode, Value.Value, "EducationMode") Then
                ' EducationMode_Formatted is derived from this value, so it is notified together
                ' with it. Any new property derived from EducationMode needs its own
                ' RaisePropertyChanged here.
                RaisePropertyChanged("EducationMode")
                RaisePropertyChanged("EducationMode_Formatted")
            End If
            PropertyModified("EducationMode", old, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets the label for EducationMode for use on a input label in the View.
    ''' </summary>

    Public ReadOnly Property EducationMode_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("EducationMode", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("EducationMode", "Education Mode")
        End Get
    End Property
    Public ReadOnly Property EducationMode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EducationMode")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Edit Then
                        ' This compares a Nullable with 0, which yields Nothing when no mode is
                        ' set, and If treats Nothing as False. So in Edit mode a mode of 0 hides
                        ' the field, but a mode of Nothing leaves it visible.
                        If EducationMode = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets visibility for EducationMode Mixed Mode   
    ''' </summary>

    Public ReadOnly Property EducationMode_MixedMode_Visible() As Boolean
        Get
            ' Each choice has its own hook key, "<field>_<option>", so user code can hide
            ' individual choices. With no verdict from the hook, the choice is shown, because the
            ' current value does not affect it.
            Select Case UserCodeCheckVisibility("EducationMode_MixedMode")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets visibility for EducationMode Adult Mode   
    ''' </summary>

    Public ReadOnly Property EducationMode_AdultMode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EducationMode_AdultMode")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets visibility for EducationMode Child Mode   
    ''' </summary>

    Public ReadOnly Property EducationMode_ChildMode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EducationMode_ChildMode")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EducationMode_ToolTip() As String
        Get
            Dim ToolTip As String
            ToolTip = UserDefinedToolTip("EducationMode")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("EducationMode_ToolTip", "Set the system education mode")
            Return ToolTip
        End Get
    End Property
    Public ReadOnly Property EducationSector_Formatted() As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("EducationSector", Result) = True Then Return Result
            ' Nothing is handled before the Select Case and gives an empty string.
            If EducationSector Is Nothing Then
                Result = ""
            Else
                ' Single-letter codes map to display names. For example, the design-mode sample
                ' "D" shows as "Dance", and "P" gives "PerformingArts" with no space. Any other
                ' code, including "", gives an empty string.
                Select Case EducationSector
                    Case "D"
                        Result = "Dance"
                    Case "M"
                        Result = "Music"
                    Case "P"
                        Result = "PerformingArts"
                    Case "R"
                        Result = "Drama"
                    Case Else
                        Result = ""
                End Select
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblConfiguration", "EducationSector", MaxLength:=1)> _
    Public Property EducationSector() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "D"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.EducationSector
            End If
        End Get
        Set
            ' Nothing is ignored, so the sector can be changed through this setter but never
            ' cleared to Nothing.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim old = ItemModel.EducationSector
            If ChangePropertyValue(ItemModel.EducationSector, Value, "EducationSector") Then
                RaisePropertyChanged("EducationSector")
                ' The display text from EducationSector_Formatted depends on the code, so its
                ' change is announced in the same step.
                RaisePropertyChanged("EducationSector_Formatted")
            End If
            PropertyModified("EducationSector", old, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets the label for EducationSector for use on a input label in the View.
    ''' </summary>

    Public ReadOnly Property EducationSector_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("EducationSector", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("EducationSector", "Education Sector")
        End Get
    End Property
    Public ReadOnly Property EducationSector_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EducationSector")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Edit Then
                        ' An empty or Nothing sector code hides the field in Edit mode. Any code,
                        ' including one outside the four mapped letters, keeps it visible.
                        If EducationSector = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets visibility for EducationSector Dance   
    ''' </summary>

    Public ReadOnly Property EducationSector_Dance_Visible() As Boolean
        Get
            ' The sector choices Dance, Music, PerformingArts and Drama each have a hook key of
            ' the form "EducationSector_<name>". These keys match the display names rather than
            ' the stored letters.
            Select Case UserCodeCheckVisibility("EducationSector_Dance")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets visibility for EducationSector Music   
    ''' </summary>

    Public ReadOnly Property EducationSector_Music_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EducationSector_Music")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets visibility for EducationSector PerformingArts   
    ''' </summary>

    Public ReadOnly Property EducationSector_PerformingArts_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EducationSector_PerformingArts")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets visibility for EducationSector Drama   
    ''' </summary>

    Public ReadOnly Property EducationSector_Drama_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EducationSector_Drama")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EducationSector_ToolTip() As String
        Get
            Dim ToolTip As String
            ToolTip = UserDefinedToolTip("EducationSector")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("EducationSector_ToolTip", "Enter Education Sector")
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property EducationSystem_Formatted() As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("EducationSystem", Result) = True Then Return Result
            ' Same mapping approach as EducationMode_Formatted: a Nothing system, or an integer
            ' outside the five named members, gives an empty string. NI is the only member whose
            ' display text differs from its member name.
            Select Case Me.EducationSystem
                Case Xperios.Models.ConfigurationModel.EducationSystemEnum.English
                    Result = "English"
                Case Xperios.Models.ConfigurationModel.EducationSystemEnum.Scottish
                    Result = "Scottish"
                Case Xperios.Models.ConfigurationModel.EducationSystemEnum.Eire
                    Result = "Eire"
                Case Xperios.Models.ConfigurationModel.EducationSystemEnum.USA
                    Result = "USA"
                Case Xperios.Models.ConfigurationModel.EducationSystemEnum.NI
                    Result = "Northern Ireland"
                Case Else
                    Result = ""
            End Select
            Return Result
        End Get
    End Property
    <VSEditor("tblConfiguration", "EducationSystem")> _
    Public Property EducationSystem() As Nullable(Of Integer)
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.EducationSystem
            End If
        End Get
        Set
            ' Nothing is rejected before Value.Value is read, so a Nothing assignment neither
            ' changes the model nor reaches PropertyModified.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim old As Nullable(Of Integer) = ItemModel.EducationSystem
            If ChangePropertyValue(ItemModel.EducationSystem, Value.Value, "EducationSystem") Then
                RaisePropertyChanged("EducationSystem")
                ' EducationSystem_Formatted is raised only when ChangePropertyValue reports a
                ' change, the same as for the base property.
                RaisePropertyChanged("EducationSystem_Formatted")
            End If
            PropertyModified("EducationSystem", old, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets the label for EducationSystem for use on a input label in the View.
    ''' </summary>

    Public ReadOnly Property EducationSystem_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("EducationSystem", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("EducationSystem", "Education System")
        End Get
    End Property
    Public ReadOnly Property EducationSystem_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EducationSystem")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Edit Then
                        ' As with EducationMode, a Nothing system makes this comparison yield
                        ' Nothing, so the field stays visible in Edit mode. Only an explicit 0
                        ' hides it.
                        If EducationSystem = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets visibility for EducationSystem English   
    ''' </summary>

    Public ReadOnly Property EducationSystem_English_Visible() As Boolean
        Get
            ' The per-choice flags for the five education systems follow the same pattern: the
            ' hook can hide a choice, and otherwise it is shown.
            Select Case UserCodeCheckVisibility("EducationSystem_English")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets visibility for EducationSystem Scottish   
    ''' </summary>

    Public ReadOnly Property EducationSystem_Scottish_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EducationSystem_Scottish")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets visibility for EducationSystem Eire   
    ''' </summary>

    Public ReadOnly Property EducationSystem_Eire_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EducationSystem_Eire")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets visibility for EducationSystem USA   
    ''' </summary>

    Public ReadOnly Property EducationSystem_USA_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EducationSystem_USA")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets visibility for EducationSystem NI   
    ''' </summary>

    Public ReadOnly Property EducationSystem_NI_Visible() As Boolean
        Get
            ' The hook key uses the member name NI, not the display text "Northern Ireland" from
            ' EducationSystem_Formatted.
            Select Case UserCodeCheckVisibility("EducationSystem_NI")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EducationSystem_ToolTip() As String
        Get
            Dim ToolTip As String
            ToolTip = UserDefinedToolTip("EducationSystem")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("EducationSystem_ToolTip", "Select your Education System")
            Return ToolTip
        End Get
    End Property
    <VSEditor("tblConfiguration", "EmailAddress", MaxLength:=128)> _
    Public Property EmailAddress() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EmailAddress Value)"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.EmailAddress
            End If
        End Get
        Set
            ' Nothing is ignored, so the address cannot be cleared to Nothing through this setter;
            ' an empty string is still stored.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim old = ItemModel.EmailAddress
            If ChangePropertyValue(ItemModel.EmailAddress, Value, "EmailAddress") Then
                RaisePropertyChanged("EmailAddress")
            End If
            PropertyModified("EmailAddress", old, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets the label for EmailAddress for use on a input label in the View.
    ''' </summary>

    Public ReadOnly Property EmailAddress_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("EmailAddress", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("EmailAddress", "Email Address")
        End Get
    End Property
    Public ReadOnly Property EmailAddress_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailAddress")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Edit Then
                        ' A missing or empty address hides the field in Edit mode, following the
                        ' same rule as the other string fields.
                        If EmailAddress = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EmailAddress_ToolTip() As String
        Get
            Dim ToolTip As String
            ToolTip = UserDefinedToolTip("EmailAddress")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("EmailAddress_ToolTip", "Enter Email Address")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' The type is Byte, so the stored age must lie between 0 and 255.
    ''' </summary>
    <VSEditor("tblConfiguration", "EndSchoolAge")> _
    Public Property EndSchoolAge() As [Byte]
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then
                ' Returning Nothing from a Byte property yields 0, so with no model loaded the
                ' getter reports an age of 0.
                Return Nothing
            Else
                Return ItemModel.EndSchoolAge
            End If
        End Get
        Set
            ' A Byte can never be Nothing, so the only guard is the model check. Without a model
            ' the write is dropped.
            If ItemModel Is Nothing Then Exit Property
            Dim old = ItemModel.EndSchoolAge
            ' The value is passed on as a Byte, so ChangePropertyValue's True result alone decides
            ' whether EndSchoolAge is raised.
            If ChangePropertyValue(ItemModel.EndSchoolAge, Value, "EndSchoolAge") Then
                RaisePropertyChanged("EndSchoolAge")
            End If
            PropertyModified("EndSchoolAge", old, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets the label for EndSchoolAge for use on a input label in the View.
    ''' </summary>

    Public ReadOnly Property EndSchoolAge_Label() As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("EndSchoolAge", result) = True Then Return result
            Return XperiosLanguage.GetLanguageString("EndSchoolAge", "End School Age")
        End Get
    End Property
    Public ReadOnly Property EndSchoolAge_Visible() As Boolean
        Get
            ' Hide and Show from the hook are honoured as for every other field.
            Select Case UserCodeCheckVisibility("EndSchoolAge")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Edit Then
                    End If
                    ' When the hook gives no verdict, the age is not consulted, so the field is
                    ' visible in every view mode, even when the age is 0.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The tooltip is looked up under "EndSchoolAge_ToolTip" only when UserDefinedToolTip returns
    ''' an empty string.
    ''' </summary>
    Public ReadOnly Property EndSchoolAge_ToolTip() As String
        Get
            Dim ToolTip As String
            ToolTip = UserDefinedToolTip("EndSchoolAge")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("EndSchoolAge_ToolTip", "Enter End School Age")
            Return ToolTip
        End Get
    End Property


End Class
