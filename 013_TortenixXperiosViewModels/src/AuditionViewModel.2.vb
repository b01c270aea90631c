' Exposes the audition record's columns to data binding, each with a matching label, visibility
' flag and tooltip, and for dates a formatted string. Every value getter reads from one of three
' places in a fixed order: a placeholder while the designer is running, then ItemModel, then
' LKAuditionViewModel through GetValue, and otherwise a type default. Setters write only into
' ItemModel: ChangePropertyValue stores the value, RaisePropertyChanged runs only if it reports a
' change, and PropertyModified then receives the old value. Each companion property first asks a
' user hook (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue)
' and falls back to a language-table string or a built-in rule only when the hook gives nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class AuditionViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel


    ''' <summary>
    ''' Turns the visibility hook's answer for "EvidenceRequired_No" into a Boolean. No value
    ''' property of that name is read here, so unlike the text and date fields there is no
    ''' empty-value test: Notspecified always means visible, in every ViewMode.
    ''' </summary>
    Public ReadOnly Property EvidenceRequired_No_Visible As Boolean

        Get

            Dim Visible As Boolean

            Select Case Me.UserCodeCheckVisibility("EvidenceRequired_No")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Visible = True
                ' Any enum member other than the three handled above hides the element, so a new
                ' CheckVisibilityEnum value defaults to hidden until a case is added for it.
                Case Else
                    Visible = False

            End Select
            Return Visible
        End Get

    End Property

    ''' <summary>
    ''' Same mapping as EvidenceRequired_No_Visible, keyed on "EvidenceRequired_WithApplication";
    ''' Notspecified shows it whatever the ViewMode.
    ''' </summary>
    Public ReadOnly Property EvidenceRequired_WithApplication_Visible As Boolean

        Get

            Dim Visible As Boolean

            Select Case Me.UserCodeCheckVisibility("EvidenceRequired_WithApplication")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Visible = True
                Case Else
                    Visible = False

            End Select
            Return Visible
        End Get

    End Property

    ''' <summary>
    ''' A tooltip set through UserDefinedToolTip wins; otherwise the language table is looked up
    ''' under "EvidenceRequired_ToolTip", with "Enter Evidence Required" as the text used when that
    ''' key has no translation.
    ''' </summary>
    Public ReadOnly Property EvidenceRequired_ToolTip As String

        Get

            Dim ToolTip As String = Me.UserDefinedToolTip("EvidenceRequired")

            ' VB's string "=" treats Nothing as equal to "", so a hook that returns Nothing also
            ' falls through to the language default.
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("EvidenceRequired_ToolTip", "Enter Evidence Required")
            End If

            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' The VSEditor attribute ties the property to column FullDsc of tblAudition with a
    ''' 10000-character limit. The getter and setter pattern here is shared by every other value
    ''' property in this class.
    ''' </summary>
    <VSEditor("tblAudition", "FullDsc", MaxLength:=10000)>
    Public Property FullDsc As String

        Get

            Dim Result As String

            ' The designer gets a visible placeholder string, so bound controls show text without
            ' any model being loaded.
            If Bootstrapper.IsDesignMode Then
                Result = "(FullDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.FullDsc
            ElseIf Me.LKAuditionViewModel IsNot Nothing Then
                Result = Me.LKAuditionViewModel.GetValue(Of String)("FullDsc")
            Else
                ' With neither source present the text is Nothing, which the visibility rule below
                ' treats the same as an empty string.
                Result = Nothing
            End If

            Return Result
        End Get

        Set(ByVal value As String)

            ' A Nothing value is ignored rather than written, so bindings cannot null the column
            ' through this setter. Without an ItemModel nothing is stored even if the getter is
            ' currently reading from LKAuditionViewModel.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then

                ' The old value is captured before ChangePropertyValue receives the model's
                ' property, so PropertyModified gets the value from before the write.
                Dim OldValue As String = ItemModel.FullDsc

                ' Bindings are notified only when ChangePropertyValue reports that the stored
                ' value changed, which avoids redundant refreshes when the same text is set again.
                If Me.ChangePropertyValue(Of String)(ItemModel.FullDsc, value, "FullDsc") Then
                    RaisePropertyChanged("FullDsc")
                End If

                ' PropertyModified runs with the old value whether or not ChangePropertyValue
                ' reported a change.
                Me.PropertyModified(Of String)("FullDsc", OldValue, True)
            End If
        End Set

    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills Label through its argument and returns True when it supplied one. Only
    ''' on False is the language string for key "FullDsc" used, with "Full" as its default text.
    ''' </summary>
    Public ReadOnly Property FullDsc_Label As String

        Get

            ' Starts as "" so the variable has a defined value before it is handed to the hook.
            Dim Label As String = ""

            If Not Me.UserGetLabelDsc("FullDsc", Label) Then
                Label = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If

            Return Label
        End Get

    End Property

    ''' <summary>
    ''' Visibility for FullDsc adds a content rule: when the hook does not specify, ViewMode 0 hides
    ''' the field if it has no text, and any other ViewMode shows it.
    ''' </summary>
    Public ReadOnly Property FullDsc_Visible As Boolean

        Get

            Dim Visible As Boolean

            Select Case Me.UserCodeCheckVisibility("FullDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only ViewMode 0 hides empty fields. For example, with ViewMode 0 and FullDsc
                    ' Nothing, the comparison below is True and the field is hidden; with ViewMode
                    ' 1 the same record shows it.
                    If Me.ViewMode = 0 Then
                        ' This reads the FullDsc property, not ItemModel directly, so the source
                        ' order above applies: in design mode the placeholder text makes the field
                        ' visible.
                        If FullDsc = "" Then
                            Visible = False
                        Else
                            Visible = True
                        End If
                    Else
                        Visible = True
                    End If
                Case Else
                    Visible = False

            End Select
            Return Visible
        End Get

    End Property

    ''' <summary>
    ''' A user-defined tooltip is used first, then the "FullDsc_ToolTip" language string with
    ''' default "Enter Full".
    ''' </summary>
    Public ReadOnly Property FullDsc_ToolTip As String

        Get

            Dim ToolTip As String = Me.UserDefinedToolTip("FullDsc")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("FullDsc_ToolTip", "Enter Full")
            End If

            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' A Boolean column with no length limit. Design mode and the no-source case both read False,
    ''' so the designer shows an unticked state.
    ''' </summary>
    <VSEditor("tblAudition", "ImageExists")>
    Public Property ImageExists As Boolean

        Get

            Dim Result As Boolean

            If Bootstrapper.IsDesignMode Then
                Result = False
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.ImageExists
            ElseIf Me.LKAuditionViewModel IsNot Nothing Then
                Result = Me.LKAuditionViewModel.GetValue(Of Boolean)("ImageExists")
            Else
                ' When no model of either kind is present the flag reads False, the same as the
                ' design-time value.
                Result = False
            End If

            Return Result
        End Get

        Set(ByVal value As Boolean)

            ' A Boolean cannot be Nothing, so unlike the string setters only the ItemModel check
            ' guards the write.
            If ItemModel IsNot Nothing Then

                Dim OldValue As Boolean = ItemModel.ImageExists

                If Me.ChangePropertyValue(Of Boolean)(ItemModel.ImageExists, value, "ImageExists") Then
                    RaisePropertyChanged("ImageExists")
                End If

                Me.PropertyModified(Of Boolean)("ImageExists", OldValue, True)
            End If
        End Set

    End Property

    ''' <summary>
    ''' Falls back to the language string for key "ImageExists", with default text "Image Exists".
    ''' </summary>
    Public ReadOnly Property ImageExists_Label As String

        Get

            Dim Label As String = ""

            If Not Me.UserGetLabelDsc("ImageExists", Label) Then
                Label = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
            End If

            Return Label
        End Get

    End Property

    ''' <summary>
    ''' Boolean fields have no empty state to test, so Notspecified shows the flag in every
    ''' ViewMode, even when it is False.
    ''' </summary>
    Public ReadOnly Property ImageExists_Visible As Boolean

        Get

            Dim Visible As Boolean

            Select Case Me.UserCodeCheckVisibility("ImageExists")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Visible = True
                Case Else
                    Visible = False

            End Select
            Return Visible
        End Get

    End Property

    ''' <summary>
    ''' A user-defined tooltip is used first, then the "ImageExists_ToolTip" language string.
    ''' </summary>
    Public ReadOnly Property ImageExists_ToolTip As String

        Get

            Dim ToolTip As String = Me.UserDefinedToolTip("ImageExists")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ImageExists_ToolTip", "Enter Image Exists")
            End If

            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' The same read chain and null-ignoring setter as FullDsc, for the 10000-character
    ''' Instructions column.
    ''' </summary>
    <VSEditor("tblAudition", "Instructions", MaxLength:=10000)>
    Public Property Instructions As String

        Get

            Dim Result As String

            If Bootstrapper.IsDesignMode Then
                Result = "(Instructions Value)"
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.Instructions
            ElseIf Me.LKAuditionViewModel IsNot Nothing Then
                Result = Me.LKAuditionViewModel.GetValue(Of String)("Instructions")
            Else
                Result = Nothing
            End If

            Return Result
        End Get

        Set(ByVal value As String)

            ' A Nothing value is dropped silently, as are all writes when ItemModel is absent.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then

                Dim OldValue As String = ItemModel.Instructions

                If Me.ChangePropertyValue(Of String)(ItemModel.Instructions, value, "Instructions") Then
                    RaisePropertyChanged("Instructions")
                End If

                ' Reports the change with the old text even when ChangePropertyValue found the new
                ' text equal to it.
                Me.PropertyModified(Of String)("Instructions", OldValue, True)
            End If
        End Set

    End Property

    ''' <summary>
    ''' The language key and the default text are both "Instructions".
    ''' </summary>
    Public ReadOnly Property Instructions_Label As String

        Get

            Dim Label As String = ""

            If Not Me.UserGetLabelDsc("Instructions", Label) Then
                Label = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If

            Return Label
        End Get

    End Property

    ''' <summary>
    ''' The same rule as FullDsc_Visible: ViewMode 0 hides empty Instructions unless the hook says
    ''' Show.
    ''' </summary>
    Public ReadOnly Property Instructions_Visible As Boolean

        Get

            Dim Visible As Boolean

            Select Case Me.UserCodeCheckVisibility("Instructions")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' Nothing and "" both compare equal to "" here, so a record loaded without
                        ' instructions is hidden in ViewMode 0.
                        If Instructions = "" Then
                            Visible = False
                        Else
                            Visible = True
                        End If
                    Else
                        Visible = True
                    End If
                Case Else
                    Visible = False

            End Select
            Return Visible
        End Get

    End Property

    ''' <summary>
    ''' A user-defined tooltip is used first, then the "Instructions_ToolTip" language string.
    ''' </summary>
    Public ReadOnly Property Instructions_ToolTip As String

        Get

            Dim ToolTip As String = Me.UserDefinedToolTip("Instructions")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Instructions_ToolTip", "Enter Instructions")
            End If

            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' A Guid column. Changing it also notifies LedgerCode_LedgerCodeLK, so any binding on that
    ''' name refreshes with the code.
    ''' </summary>
    <VSEditor("tblAudition", "LedgerCode")>
    Public Property LedgerCode As Guid

        Get

            Dim Result As Guid

            If Bootstrapper.IsDesignMode Then
                ' Design mode parses a fixed Guid literal so the designer has a value without
                ' touching the model.
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.LedgerCode
            ElseIf Me.LKAuditionViewModel IsNot Nothing Then
                Result = Me.LKAuditionViewModel.GetValue(Of Guid)("LedgerCode")
            Else
                ' Assigning Nothing to a Guid gives the structure's default value, not a null
                ' reference, so callers always receive a Guid.
                Result = Nothing
            End If

            Return Result
        End Get

        Set(ByVal value As Guid)

            If ItemModel IsNot Nothing Then

                Dim OldValue As Guid = ItemModel.LedgerCode

                ' Both notifications fire only on an actual change: the raw Guid and the dependent
                ' LedgerCode_LedgerCodeLK name.
                If Me.ChangePropertyValue(Of Guid)(ItemModel.LedgerCode, value, "LedgerCode") Then
                    RaisePropertyChanged("LedgerCode")
                    RaisePropertyChanged("LedgerCode_LedgerCodeLK")
                End If

                ' PropertyModified runs once per set call with the old Guid, whether or not
                ' ChangePropertyValue reported a change.
                Me.PropertyModified(Of Guid)("LedgerCode", OldValue, True)
            End If
        End Set

    End Property

    Public ReadOnly Property LedgerCode_Label As String

        Get

            Dim Label As String = ""

            If Not Me.UserGetLabelDsc("LedgerCode", Label) Then
                Label = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If

            Return Label
        End Get

    End Property

    ''' <summary>
    ''' A Guid has no empty-text test here, so Notspecified shows the field in every ViewMode.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Visible As Boolean

        Get

            Dim Visible As Boolean

            Select Case Me.UserCodeCheckVisibility("LedgerCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Visible = True
                Case Else
                    Visible = False

            End Select
            Return Visible
        End Get

    End Property

    ''' <summary>
    ''' A user-defined tooltip is used first, then the "LedgerCode_ToolTip" language string.
    ''' </summary>
    Public ReadOnly Property LedgerCode_ToolTip As String

        Get

            Dim ToolTip As String = Me.UserDefinedToolTip("LedgerCode")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("LedgerCode_ToolTip", "Enter Ledger Code")
            End If

            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' A third long-text column, also limited to 10000 characters, with the same getter fallbacks
    ''' as FullDsc.
    ''' </summary>
    <VSEditor("tblAudition", "MinimumRequirements", MaxLength:=10000)>
    Public Property MinimumRequirements As String

        Get

            Dim Result As String

            If Bootstrapper.IsDesignMode Then
                Result = "(MinimumRequirements Value)"
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.MinimumRequirements
            ElseIf Me.LKAuditionViewModel IsNot Nothing Then
                Result = Me.LKAuditionViewModel.GetValue(Of String)("MinimumRequirements")
            Else
                Result = Nothing
            End If

            Return Result
        End Get

        Set(ByVal value As String)

            ' The same guard as the other string setters: Nothing values and a missing ItemModel
            ' both leave the model untouched.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then

                Dim OldValue As String = ItemModel.MinimumRequirements

                If Me.ChangePropertyValue(Of String)(ItemModel.MinimumRequirements, value, "MinimumRequirements") Then
                    RaisePropertyChanged("MinimumRequirements")
                End If

                Me.PropertyModified(Of String)("MinimumRequirements", OldValue, True)
            End If
        End Set

    End Property

    Public ReadOnly Property MinimumRequirements_Label As String

        Get

            Dim Label As String = ""

            If Not Me.UserGetLabelDsc("MinimumRequirements", Label) Then
                Label = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If

            Return Label
        End Get

    End Property

    ''' <summary>
    ''' Empty MinimumRequirements are hidden in ViewMode 0 when the hook does not specify; other
    ''' modes show the field.
    ''' </summary>
    Public ReadOnly Property MinimumRequirements_Visible As Boolean

        Get

            Dim Visible As Boolean

            Select Case Me.UserCodeCheckVisibility("MinimumRequirements")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' Nothing counts as empty under VB string comparison, so a missing value
                        ' hides the field just as "" does.
                        If MinimumRequirements = "" Then
                            Visible = False
                        Else
                            Visible = True
                        End If
                    Else
                        Visible = True
                    End If
                Case Else
                    Visible = False

            End Select
            Return Visible
        End Get

    End Property

    ''' <summary>
    ''' A user-defined tooltip is used first, then the "MinimumRequirements_ToolTip" language
    ''' string.
    ''' </summary>
    Public ReadOnly Property MinimumRequirements_ToolTip As String

        Get

            Dim ToolTip As String = Me.UserDefinedToolTip("MinimumRequirements")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("MinimumRequirements_ToolTip", "Enter Minimum Requirements")
            End If

            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' The display text for OpenDate. A hook-supplied string wins; otherwise the value is formatted
    ''' as day, abbreviated month and two-digit year in the thread's current UI culture.
    ''' </summary>
    Public ReadOnly Property OpenDate_Formatted As String

        Get

            Dim Formatted As String = ""

            If Not Me.UserGetFormattedValue("OpenDate", Formatted) Then
                ' The format reads the OpenDate property, so the source order applies. For
                ' example, under an English UI culture, 1 January 2000 renders as "01-Jan-00", and
                ' DateTime.MinValue, returned when there is no model, renders as "01-Jan-01".
                Formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenDate)
            End If

            Return Formatted
        End Get

    End Property

    ''' <summary>
    ''' A DateTime column. Every change also refreshes OpenDate_Formatted, because that text is
    ''' computed from this value.
    ''' </summary>
    <VSEditor("tblAudition", "OpenDate")>
    Public Property OpenDate As DateTime

        Get

            Dim Result As DateTime

            If Bootstrapper.IsDesignMode Then
                ' The designer shows a fixed date so date pickers and formatted text have
                ' something to display.
                Result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.OpenDate
            ElseIf Me.LKAuditionViewModel IsNot Nothing Then
                Result = Me.LKAuditionViewModel.GetValue(Of DateTime)("OpenDate")
            Else
                ' DateTime.MinValue is the "no date" value; OpenDate_Visible tests for exactly
                ' this value to decide whether the field is empty.
                Result = DateTime.MinValue
            End If

            Return Result
        End Get

        Set(ByVal value As DateTime)

            If ItemModel IsNot Nothing Then

                Dim OldValue As DateTime = ItemModel.OpenDate

                ' OpenDate_Formatted is notified together with OpenDate; without it, bound text
                ' would keep showing the previous date.
                If Me.ChangePropertyValue(Of DateTime)(ItemModel.OpenDate, value, "OpenDate") Then
                    RaisePropertyChanged("OpenDate")
                    RaisePropertyChanged("OpenDate_Formatted")
                End If

                Me.PropertyModified(Of DateTime)("OpenDate", OldValue, True)
            End If
        End Set

    End Property

    ''' <summary>
    ''' Falls back to the language string for key "OpenDate", default "Open Date".
    ''' </summary>
    Public ReadOnly Property OpenDate_Label As String

        Get

            Dim Label As String = ""

            If Not Me.UserGetLabelDsc("OpenDate", Label) Then
                Label = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            End If

            Return Label
        End Get

    End Property

    ''' <summary>
    ''' Dates use DateTime.MinValue rather than "" as their empty test in ViewMode 0.
    ''' </summary>
    Public ReadOnly Property OpenDate_Visible As Boolean

        Get

            Dim Visible As Boolean

            Select Case Me.UserCodeCheckVisibility("OpenDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' Only the exact MinValue counts as empty. For example, with no ItemModel
                        ' or LKAuditionViewModel the getter returns MinValue and the field is
                        ' hidden in ViewMode 0, while any real date shows it.
                        If OpenDate = DateTime.MinValue Then
                            Visible = False
                        Else
                            Visible = True
                        End If
                    Else
                        Visible = True
                    End If
                Case Else
                    Visible = False

            End Select
            Return Visible
        End Get

    End Property

    ''' <summary>
    ''' A user-defined tooltip is used first, then the "OpenDate_ToolTip" language string.
    ''' </summary>
    Public ReadOnly Property OpenDate_ToolTip As String

        Get

            Dim ToolTip As String = Me.UserDefinedToolTip("OpenDate")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("OpenDate_ToolTip", "Enter Open Date")
            End If

            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' A Boolean column with the same False defaults and setter as ImageExists.
    ''' </summary>
    <VSEditor("tblAudition", "RequestExperience")>
    Public Property RequestExperience As Boolean

        Get

            Dim Result As Boolean

            If Bootstrapper.IsDesignMode Then
                Result = False
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.RequestExperience
            ElseIf Me.LKAuditionViewModel IsNot Nothing Then
                Result = Me.LKAuditionViewModel.GetValue(Of Boolean)("RequestExperience")
            Else
                Result = False
            End If

            Return Result
        End Get

        Set(ByVal value As Boolean)

            If ItemModel IsNot Nothing Then

                Dim OldValue As Boolean = ItemModel.RequestExperience

                ' The notification is raised only on a real change; PropertyModified below still
                ' runs on every set.
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.RequestExperience, value, "RequestExperience") Then
                    RaisePropertyChanged("RequestExperience")
                End If

                Me.PropertyModified(Of Boolean)("RequestExperience", OldValue, True)
            End If
        End Set

    End Property

    Public ReadOnly Property RequestExperience_Label As String

        Get

            Dim Label As String = ""

            If Not Me.UserGetLabelDsc("RequestExperience", Label) Then
                Label = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            End If

            Return Label
        End Get

    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so Notspecified shows the field in all ViewModes.
    ''' </summary>
    Public ReadOnly Property RequestExperience_Visible As Boolean

        Get

            Dim Visible As Boolean

            Select Case Me.UserCodeCheckVisibility("RequestExperience")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Visible = True
                Case Else
                    Visible = False

            End Select
            Return Visible
        End Get

    End Property

    ''' <summary>
    ''' A user-defined tooltip is used first, then the "RequestExperience_ToolTip" language string.
    ''' </summary>
    Public ReadOnly Property RequestExperience_ToolTip As String

        Get

            Dim ToolTip As String = Me.UserDefinedToolTip("RequestExperience")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("RequestExperience_ToolTip", "Enter Request Experience")
            End If

            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' A Boolean column with the same False defaults and setter shape as RequestExperience.
    ''' </summary>
    <VSEditor("tblAudition", "RequestReason")>
    Public Property RequestReason As Boolean

        Get

            Dim Result As Boolean

            If Bootstrapper.IsDesignMode Then
                Result = False
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.RequestReason
            ElseIf Me.LKAuditionViewModel IsNot Nothing Then
                Result = Me.LKAuditionViewModel.GetValue(Of Boolean)("RequestReason")
            Else
                Result = False
            End If

            Return Result
        End Get

        Set(ByVal value As Boolean)

            If ItemModel IsNot Nothing Then

                Dim OldValue As Boolean = ItemModel.RequestReason

                ' Raises RequestReason only when ChangePropertyValue reports a change.
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.RequestReason, value, "RequestReason") Then
                    RaisePropertyChanged("RequestReason")
                End If

                Me.PropertyModified(Of Boolean)("RequestReason", OldValue, True)
            End If
        End Set

    End Property

    Public ReadOnly Property RequestReason_Label As String

        Get

            Dim Label As String = ""

            If Not Me.UserGetLabelDsc("RequestReason", Label) Then
                Label = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            End If

            Return Label
        End Get

    End Property

    ''' <summary>
    ''' Shown in every ViewMode unless the hook returns Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property RequestReason_Visible As Boolean

        Get

            Dim Visible As Boolean

            Select Case Me.UserCodeCheckVisibility("RequestReason")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Visible = True
                Case Else
                    Visible = False

            End Select
            Return Visible
        End Get

    End Property

    ''' <summary>
    ''' A user-defined tooltip is used first, then the "RequestReason_ToolTip" language string.
    ''' </summary>
    Public ReadOnly Property RequestReason_ToolTip As String

        Get

            Dim ToolTip As String = Me.UserDefinedToolTip("RequestReason")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("RequestReason_ToolTip", "Enter Request Reason")
            End If

            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' A Guid column. A change also notifies ServiceType_ServiceTypeLK so bindings on that name
    ''' refresh together with the raw Guid.
    ''' </summary>
    <VSEditor("tblAudition", "ServiceType")>
    Public Property ServiceType As Guid

        Get

            Dim Result As Guid

            If Bootstrapper.IsDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.ServiceType
            ElseIf Me.LKAuditionViewModel IsNot Nothing Then
                Result = Me.LKAuditionViewModel.GetValue(Of Guid)("ServiceType")
            Else
                ' As with LedgerCode, Nothing becomes the Guid default value rather than a null
                ' reference.
                Result = Nothing
            End If

            Return Result
        End Get

        Set(ByVal value As Guid)

            If ItemModel IsNot Nothing Then

                Dim OldValue As Guid = ItemModel.ServiceType

                ' The dependent name ServiceType_ServiceTypeLK is raised only when the stored Guid
                ' actually changed.
                If Me.ChangePropertyValue(Of Guid)(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                    RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If

                Me.PropertyModified(Of Guid)("ServiceType", OldValue, True)
            End If
        End Set

    End Property

    Public ReadOnly Property ServiceType_Label As String

        Get

            Dim Label As String = ""

            If Not Me.UserGetLabelDsc("ServiceType", Label) Then
                Label = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return Label
        End Get

    End Property

    ''' <summary>
    ''' Guid fields skip the empty-value test, so Notspecified means visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean

        Get

            Dim Visible As Boolean

            Select Case Me.UserCodeCheckVisibility("ServiceType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Visible = True
                Case Else
                    Visible = False

            End Select
            Return Visible
        End Get

    End Property

    ''' <summary>
    ''' A user-defined tooltip is used first, then the "ServiceType_ToolTip" language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_ToolTip As String

        Get

            Dim ToolTip As String = Me.UserDefinedToolTip("ServiceType")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If

            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' The same formatting route as OpenDate_Formatted: the hook first, then "dd-MMM-yy" in the
    ''' current UI culture, applied to the StartDate property.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String

        Get

            Dim Formatted As String = ""

            If Not Me.UserGetFormattedValue("StartDate", Formatted) Then
                Formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If

            Return Formatted
        End Get

    End Property

    ''' <summary>
    ''' A DateTime column whose setter also refreshes StartDate_Formatted.
    ''' </summary>
    <VSEditor("tblAudition", "StartDate")>
    Public Property StartDate As DateTime

        Get

            Dim Result As DateTime

            If Bootstrapper.IsDesignMode Then
                Result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.StartDate
            ElseIf Me.LKAuditionViewModel IsNot Nothing Then
                Result = Me.LKAuditionViewModel.GetValue(Of DateTime)("StartDate")
            Else
                ' MinValue is the missing-date value that StartDate_Visible checks for.
                Result = DateTime.MinValue
            End If

            Return Result
        End Get

        Set(ByVal value As DateTime)

            If ItemModel IsNot Nothing Then

                Dim OldValue As DateTime = ItemModel.StartDate

                ' StartDate_Formatted is raised with StartDate so bound text never lags behind the
                ' date.
                If Me.ChangePropertyValue(Of DateTime)(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                End If

                Me.PropertyModified(Of DateTime)("StartDate", OldValue, True)
            End If
        End Set

    End Property

    Public ReadOnly Property StartDate_Label As String

        Get

            Dim Label As String = ""

            If Not Me.UserGetLabelDsc("StartDate", Label) Then
                Label = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If

            Return Label
        End Get

    End Property

    ''' <summary>
    ''' Hides an unset StartDate (MinValue) in ViewMode 0 when the hook does not specify; other
    ''' modes always show it.
    ''' </summary>
    Public ReadOnly Property StartDate_Visible As Boolean

        Get

            Dim Visible As Boolean

            Select Case Me.UserCodeCheckVisibility("StartDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' Any date other than MinValue, including the design-time date, makes the
                        ' field visible.
                        If StartDate = DateTime.MinValue Then
                            Visible = False
                        Else
                            Visible = True
                        End If
                    Else
                        Visible = True
                    End If
                Case Else
                    Visible = False

            End Select
            Return Visible
        End Get

    End Property

    ''' <summary>
    ''' A user-defined tooltip is used first, then the "StartDate_ToolTip" language string.
    ''' </summary>
    Public ReadOnly Property StartDate_ToolTip As String

        Get

            Dim ToolTip As String = Me.UserDefinedToolTip("StartDate")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            End If

            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' Tags has a shorter 4000-character limit than the long description columns, but otherwise
    ''' follows the same string pattern.
    ''' </summary>
    <VSEditor("tblAudition", "Tags", MaxLength:=4000)>
    Public Property Tags As String

        Get

            Dim Result As String

            If Bootstrapper.IsDesignMode Then
                Result = "(Tags Value)"
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.Tags
            ElseIf Me.LKAuditionViewModel IsNot Nothing Then
                Result = Me.LKAuditionViewModel.GetValue(Of String)("Tags")
            Else
                Result = Nothing
            End If

            Return Result
        End Get

        Set(ByVal value As String)

            ' A Nothing value is ignored, so clearing tags through this setter requires an empty
            ' string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then

                Dim OldValue As String = ItemModel.Tags

                If Me.ChangePropertyValue(Of String)(ItemModel.Tags, value, "Tags") Then
                    RaisePropertyChanged("Tags")
                End If

                Me.PropertyModified(Of String)("Tags", OldValue, True)
            End If
        End Set

    End Property

    Public ReadOnly Property Tags_Label As String

        Get

            Dim Label As String = ""

            If Not Me.UserGetLabelDsc("Tags", Label) Then
                Label = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return Label
        End Get

    End Property

    Public ReadOnly Property Tags_Visible As Boolean

        Get

            Dim Visible As Boolean

            Select Case Me.UserCodeCheckVisibility("Tags")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' Nothing and "" both count as no tags, hiding the field in ViewMode 0
                        ' when the hook does not specify.
                        If Tags = "" Then
                            Visible = False
                        Else
                            Visible = True
                        End If
                    Else
                        Visible = True
                    End If
                Case Else
                    Visible = False

            End Select
            Return Visible
        End Get

    End Property

    ''' <summary>
    ''' A user-defined tooltip is used first, then the "Tags_ToolTip" language string.
    ''' </summary>
    Public ReadOnly Property Tags_ToolTip As String

        Get

            Dim ToolTip As String = Me.UserDefinedToolTip("Tags")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            End If

            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' A Guid column that also notifies VATCode_VATCodeLK when it changes, like LedgerCode and
    ''' ServiceType.
    ''' </summary>
    <VSEditor("tblAudition", "VATCode")>
    Public Property VATCode As Guid

        Get

            Dim Result As Guid

            If Bootstrapper.IsDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.VATCode
            ElseIf Me.LKAuditionViewModel IsNot Nothing Then
                Result = Me.LKAuditionViewModel.GetValue(Of Guid)("VATCode")
            Else
                Result = Nothing
            End If

            Return Result
        End Get

        Set(ByVal value As Guid)

            If ItemModel IsNot Nothing Then

                Dim OldValue As Guid = ItemModel.VATCode

                ' Both notifications are skipped when ChangePropertyValue reports no change.
                If Me.ChangePropertyValue(Of Guid)(ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If

                Me.PropertyModified(Of Guid)("VATCode", OldValue, True)
            End If
        End Set

    End Property

    Public ReadOnly Property VATCode_Label As String

        Get

            Dim Label As String = ""

            If Not Me.UserGetLabelDsc("VATCode", Label) Then
                ' Here the fallback label text is the same as the key, "VATCode".
                Label = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return Label
        End Get

    End Property

    ''' <summary>
    ''' Guid fields have no empty test, so Notspecified shows the field in every ViewMode.
    ''' </summary>
    Public ReadOnly Property VATCode_Visible As Boolean

        Get

            Dim Visible As Boolean

            Select Case Me.UserCodeCheckVisibility("VATCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Visible = True
                Case Else
                    Visible = False

            End Select
            Return Visible
        End Get

    End Property

    Public ReadOnly Property VATCode_ToolTip As String

        Get

            Dim ToolTip As String = Me.UserDefinedToolTip("VATCode")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If

            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' A short abbreviation for the record. GetAbbrv is asked first; if it returns empty,
    ''' LKViewModel's abbreviation is used, or, without an LKViewModel, one derived from
    ''' DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String

        Get

            Dim Abbrv As String

            ' The designer always shows the fixed text "AB", so no lookups run at design time.
            If Bootstrapper.IsDesignMode Then
                Abbrv = "AB"
            Else
                Dim Value As String = GetAbbrv()

                ' Nothing also compares equal to "" here, so a Nothing from GetAbbrv takes the
                ' fallback route too.
                If Value = "" Then
                    If LKViewModel Is Nothing Then
                        ' DisplayName has its own fallbacks, so for a new unsaved record with no
                        ' description this abbreviates "Adding New Record".
                        Value = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        Value = LKViewModel.AbbrvDsc
                    End If
                End If

                Abbrv = Value
            End If

            Return Abbrv
        End Get

    End Property

    ''' <summary>
    ''' The record's display name, resolved in order: GetDisplayName, then LKViewModel's
    ''' DisplayName, then AuditionDsc. A record that ItemModel reports as added and that still has
    ''' no name gets the text "Adding New Record".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String

        Get

            Dim Name As String = GetDisplayName()

            If Name = "" Then
                If LKViewModel Is Nothing Then
                    ' A Nothing description is turned into "" so the added-record test below, and
                    ' callers such as AbbrvDsc, receive a string.
                    Name = If(AuditionDsc Is Nothing, "", AuditionDsc)

                    ' The placeholder applies only when ItemModel exists and IsAdded() is True; an
                    ' existing record with no description keeps an empty name.
                    If Name = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
                        Name = "Adding New Record"
                    End If
                Else
                    Name = LKViewModel.DisplayName
                End If
            End If

            Return Name
        End Get

    End Property

    ''' <summary>
    ''' A plain pass-through to the backing field. Assigning a new collection raises no change
    ''' notification, so bindings are not told about the swap by this setter.
    ''' </summary>
    Public Property AuditionExamBoardViewModelCollection As AuditionExamBoardViewModelCollection
        Get
            Return _AuditionExamBoardViewModelCollection
        End Get
        Set(ByVal value As AuditionExamBoardViewModelCollection)
            _AuditionExamBoardViewModelCollection = value
        End Set
    End Property

End Class
