' Exposes a block of on/off configuration settings to the user interface, with one group of
' members per setting. Each setting has a Boolean property that reads and writes the matching
' field of the shared ItemModel. Each also has _Label, _Visible and _ToolTip companions, which ask
' the per-user customisation hooks first and fall back to XperiosLanguage strings. Reads give
' False while IsDesignMode is set or ItemModel is Nothing, and writes are dropped when ItemModel
' is Nothing. A write raises a change notification only when ChangePropertyValue reports a change,
' and then always passes the old value to PropertyModified.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Extensions
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Turns the three-way answer of UserCodeCheckVisibility into a Boolean: an explicit Hide or
    ''' Show wins, and Notspecified means the field is shown.
    ''' </summary>
    ReadOnly Property UseNationality_Visible As Boolean
        Get
            ' The string key is the only link between this member and its customisation entry, so
            ' renaming the setting means changing every key string in its group.
            Select Case UserCodeCheckVisibility("UseNationality")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            ' Notspecified is the path taken when no user rule applies, and it always returns
            ' True, so fields are visible by default.
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            ' Any CheckVisibilityEnum value other than the three handled here hides the field, so
            ' a new enum member would hide every field in this class until a case is added.
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UseNationality_ToolTip As String
        Get
            ' A user-defined tooltip takes precedence; only an empty result falls through to the
            ' language lookup.
            Dim sRes = UserDefinedToolTip("UseNationality")
            ' VB's = operator treats a Nothing string as equal to an empty string, so both a
            ' missing and a blank custom tooltip lead to the localized text under the key
            ' UseNationality_ToolTip.
            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UseNationality_ToolTip", "Enter Use Nationality")
            Return sRes
        End Get
    End Property


    '''<Summary>USe Pronouns</Summary>
    <VSEditor("tblConfiguration", "UsePronouns")>
    Public Property UsePronouns As Boolean
        Get
            ' The design-mode check comes first so that a designer surface never touches
            ' ItemModel; Return Nothing in a Boolean getter yields False.
            If IsDesignMode Then Return Nothing
            ' Without a loaded model the setting reads as False, so a binding cannot tell an
            ' unloaded record from a switched-off setting.
            If ItemModel IsNot Nothing Then
                Return ItemModel.UsePronouns
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Writes made before ItemModel is assigned are discarded, with no notification and no
            ' PropertyModified call.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the state before the edit.
                Dim OldValue = ItemModel.UsePronouns
                ' ChangePropertyValue gets the model's current value, the incoming value and the
                ' property name; its Boolean result alone decides whether a notification follows.
                Dim bChanged = ChangePropertyValue(ItemModel.UsePronouns, value, "UsePronouns")
                ' The notification uses the view-model property name, so it must match the
                ' property declaration exactly for bindings to refresh.
                If bChanged Then RaisePropertyChanged("UsePronouns")
                ' PropertyModified runs even when bChanged is False; for example, setting True
                ' over True still calls PropertyModified("UsePronouns", True, True).
                PropertyModified("UsePronouns", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label comes from the user's own description when one is supplied, otherwise from the
    ''' language resources.
    ''' </summary>
    ReadOnly Property UsePronouns_Label As String
        Get
            Dim sRes As String = ""
            ' sRes starts empty and is handed to UserGetLabelDsc; when that call returns False,
            ' the label is looked up under the key UsePronouns with the literal text Use Pronouns.
            If UserGetLabelDsc("UsePronouns", sRes) = False Then sRes = XperiosLanguage.GetLanguageString("UsePronouns", "Use Pronouns")
            Return sRes
        End Get
    End Property

    ''' <summary>
    ''' Example: UserCodeCheckVisibility("UsePronouns") returning Show gives True, Hide gives False,
    ''' and Notspecified gives True.
    ''' </summary>
    ReadOnly Property UsePronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UsePronouns")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UsePronouns_ToolTip As String
        Get
            ' The custom tooltip is looked up by the bare field name, while the language fallback
            ' below uses the name plus the _ToolTip suffix.
            Dim sRes = UserDefinedToolTip("UsePronouns")

            ' The _ToolTip resource key keeps the tooltip text apart from the label, which uses
            ' the bare key UsePronouns.
            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UsePronouns_ToolTip", "Enter Use Pronouns")
            Return sRes
        End Get
    End Property

    ''' <Summary>UsePupilExams Property</Summary>
    <VSEditor("tblConfiguration", "UsePupilExams")>
    Public Property UsePupilExams As Boolean
        Get
            ' Both the design-mode exit and the no-model branch return the Boolean default, False,
            ' so a bound checkbox shows cleared rather than failing.
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.UsePupilExams
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' The null check guards every access to ItemModel in the setter, including reading the
            ' old value.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.UsePupilExams
                ' Example: the model holds False and value is True; OldValue is False,
                ' ChangePropertyValue reports a change, UsePupilExams is raised, and
                ' PropertyModified receives False as the old value.
                Dim bChanged = ChangePropertyValue(ItemModel.UsePupilExams, value, "UsePupilExams")
                If bChanged Then RaisePropertyChanged("UsePupilExams")
                ' The final True argument is passed on every setter in this class, whatever
                ' bChanged holds.
                PropertyModified("UsePupilExams", OldValue, True)
            End If
        End Set
    End Property

    ReadOnly Property UsePupilExams_Label As String
        Get
            Dim sRes As String = ""
            ' The hook gets first say; only its False return triggers the resource lookup with key
            ' UsePupilExams and text Use Pupil Exams.
            If UserGetLabelDsc("UsePupilExams", sRes) = False Then sRes = XperiosLanguage.GetLanguageString("UsePupilExams", "Use Pupil Exams")
            Return sRes
        End Get
    End Property

    ReadOnly Property UsePupilExams_Visible As Boolean
        Get
            ' Hide and Show come from per-user customisation, so the same record can show this
            ' field for one user and hide it for another.
            Select Case UserCodeCheckVisibility("UsePupilExams")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UsePupilExams_ToolTip As String
        Get
            Dim sRes = UserDefinedToolTip("UsePupilExams")

            ' A tooltip made only of spaces is not equal to an empty string, so it is returned as
            ' it stands and the resource text is not used.
            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UsePupilExams_ToolTip", "Enter Use Pupil Exams")
            Return sRes
        End Get
    End Property

    ''' <Summary>UsePupilPremium Property</Summary>
    <VSEditor("tblConfiguration", "UsePupilPremium")>
    Public Property UsePupilPremium As Boolean
        Get
            ' Reads never raise an error for a missing model; they quietly yield False.
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.UsePupilPremium
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.UsePupilPremium
                ' Notification and modification tracking are separate steps: the first depends on
                ' bChanged, and the second happens on every write that reaches this block.
                Dim bChanged = ChangePropertyValue(ItemModel.UsePupilPremium, value, "UsePupilPremium")
                If bChanged Then RaisePropertyChanged("UsePupilPremium")
                ' Example: the model holds True and value is False;
                ' PropertyModified("UsePupilPremium", True, True) records the old state after the
                ' UsePupilPremium notification has fired.
                PropertyModified("UsePupilPremium", OldValue, True)
            End If
        End Set
    End Property

    ReadOnly Property UsePupilPremium_Label As String
        Get
            Dim sRes As String = ""
            ' Language key and default text follow the same pattern as the other labels: key
            ' UsePupilPremium, literal text Use Pupil Premium.
            If UserGetLabelDsc("UsePupilPremium", sRes) = False Then sRes = XperiosLanguage.GetLanguageString("UsePupilPremium", "Use Pupil Premium")
            Return sRes
        End Get
    End Property

    ReadOnly Property UsePupilPremium_Visible As Boolean
        Get
            ' The switch is evaluated on every read of the property, so changes to the
            ' customisation data show up the next time a binding reads it.
            Select Case UserCodeCheckVisibility("UsePupilPremium")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UsePupilPremium_ToolTip As String
        Get
            Dim sRes = UserDefinedToolTip("UsePupilPremium")

            ' The resource key UsePupilPremium_ToolTip is passed together with the literal text
            ' Enter Use Pupil Premium.
            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UsePupilPremium_ToolTip", "Enter Use Pupil Premium")
            Return sRes
        End Get
    End Property

    ''' <Summary>UsePupilSchools Property</Summary>
    <VSEditor("tblConfiguration", "UsePupilSchools")>
    Public Property UsePupilSchools As Boolean
        Get
            ' IsDesignMode short-circuits before ItemModel is read, so design-time rendering does
            ' not depend on a loaded record.
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.UsePupilSchools
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.UsePupilSchools
                ' The same key string appears in the attribute, the model field,
                ' ChangePropertyValue, RaisePropertyChanged and PropertyModified, and all five
                ' must stay in step.
                Dim bChanged = ChangePropertyValue(ItemModel.UsePupilSchools, value, "UsePupilSchools")
                If bChanged Then RaisePropertyChanged("UsePupilSchools")
                ' Called after the notification, so code reacting to the change event runs before
                ' the modification is recorded.
                PropertyModified("UsePupilSchools", OldValue, True)
            End If
        End Set
    End Property

    ReadOnly Property UsePupilSchools_Label As String
        Get
            Dim sRes As String = ""
            ' When UserGetLabelDsc returns True, whatever it left in sRes is returned unchanged,
            ' even an empty string.
            If UserGetLabelDsc("UsePupilSchools", sRes) = False Then sRes = XperiosLanguage.GetLanguageString("UsePupilSchools", "Use Pupil Schools")
            Return sRes
        End Get
    End Property

    ReadOnly Property UsePupilSchools_Visible As Boolean
        Get
            ' Example: UserCodeCheckVisibility("UsePupilSchools") returning any value outside
            ' Hide, Show and Notspecified makes the field invisible.
            Select Case UserCodeCheckVisibility("UsePupilSchools")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UsePupilSchools_ToolTip As String
        Get
            Dim sRes = UserDefinedToolTip("UsePupilSchools")

            ' The language lookup runs only when the custom tooltip is empty, so a user tooltip
            ' fully replaces the resource text.
            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UsePupilSchools_ToolTip", "Enter Use Pupil Schools")
            Return sRes
        End Get
    End Property

    ''' <Summary>UseRemission Property</Summary>
    <VSEditor("tblConfiguration", "UseRemission")>
    Public Property UseRemission As Boolean
        Get
            ' A Boolean getter cannot return a true null, so Nothing here becomes False.
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseRemission
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                ' Reading ItemModel.UseRemission here is safe only because of the surrounding null
                ' check.
                Dim OldValue = ItemModel.UseRemission
                Dim bChanged = ChangePropertyValue(ItemModel.UseRemission, value, "UseRemission")
                ' Raised only on a reported change, so setting the current value again does not
                ' refresh bindings.
                If bChanged Then RaisePropertyChanged("UseRemission")
                ' The old value is passed even when nothing changed, so PropertyModified sees
                ' repeated writes of the same value.
                PropertyModified("UseRemission", OldValue, True)
            End If
        End Set
    End Property

    ReadOnly Property UseRemission_Label As String
        Get
            Dim sRes As String = ""
            ' Example: with no user label, the result is GetLanguageString("UseRemission", "Use
            ' Remission").
            If UserGetLabelDsc("UseRemission", sRes) = False Then sRes = XperiosLanguage.GetLanguageString("UseRemission", "Use Remission")
            Return sRes
        End Get
    End Property

    ReadOnly Property UseRemission_Visible As Boolean
        Get
            ' Visibility is driven only by UserCodeCheckVisibility; nothing here depends on the
            ' stored setting value.
            Select Case UserCodeCheckVisibility("UseRemission")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UseRemission_ToolTip As String
        Get
            ' The lookup key is the field name UseRemission, the same key the label and visibility
            ' hooks use.
            Dim sRes = UserDefinedToolTip("UseRemission")

            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UseRemission_ToolTip", "Enter Use Remission")
            Return sRes
        End Get
    End Property


    ''' <Summary>UsersDefaultToBusinessEmail Property</Summary>
    <VSEditor("tblConfiguration", "UsersDefaultToBusinessEmail")>
    Public Property UsersDefaultToBusinessEmail As Boolean
        Get
            ' The design-mode exit keeps designers working when no data context exists.
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.UsersDefaultToBusinessEmail
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                ' Captured before the write, so that the model's previous value survives the
                ' update and can be passed on.
                Dim OldValue = ItemModel.UsersDefaultToBusinessEmail
                Dim bChanged = ChangePropertyValue(ItemModel.UsersDefaultToBusinessEmail, value, "UsersDefaultToBusinessEmail")
                ' The setting name here begins with Users, not Use, and the notification string
                ' must match it exactly.
                If bChanged Then RaisePropertyChanged("UsersDefaultToBusinessEmail")
                ' Example: the model holds False and value is False; bChanged decides whether
                ' UsersDefaultToBusinessEmail is raised, and PropertyModified still gets
                ' ("UsersDefaultToBusinessEmail", False, True).
                PropertyModified("UsersDefaultToBusinessEmail", OldValue, True)
            End If
        End Set
    End Property

    ReadOnly Property UsersDefaultToBusinessEmail_Label As String
        Get
            Dim sRes As String = ""
            ' The resource key matches the property name, and the literal text is its spaced form,
            ' Users Default To Business Email.
            If UserGetLabelDsc("UsersDefaultToBusinessEmail", sRes) = False Then sRes = XperiosLanguage.GetLanguageString("UsersDefaultToBusinessEmail", "Users Default To Business Email")
            Return sRes
        End Get
    End Property

    ReadOnly Property UsersDefaultToBusinessEmail_Visible As Boolean
        Get
            ' Returns True for Show and Notspecified and False for everything else.
            Select Case UserCodeCheckVisibility("UsersDefaultToBusinessEmail")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UsersDefaultToBusinessEmail_ToolTip As String
        Get
            Dim sRes = UserDefinedToolTip("UsersDefaultToBusinessEmail")

            ' The key UsersDefaultToBusinessEmail_ToolTip keeps the tooltip apart from the label
            ' resource.
            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UsersDefaultToBusinessEmail_ToolTip", "Enter Users Default To Business Email")
            Return sRes
        End Get
    End Property

    ''' <Summary>UseSchoolYear Property</Summary>
    <VSEditor("tblConfiguration", "UseSchoolYear")>
    Public Property UseSchoolYear As Boolean
        Get
            ' Design mode and a missing model both read as False here, the same as a stored False.
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseSchoolYear
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.UseSchoolYear
                ' The property name passed to ChangePropertyValue matches the notification name
                ' below.
                Dim bChanged = ChangePropertyValue(ItemModel.UseSchoolYear, value, "UseSchoolYear")
                If bChanged Then RaisePropertyChanged("UseSchoolYear")
                ' Always called when a model exists, so callers relying on PropertyModified see
                ' every write, not only real changes.
                PropertyModified("UseSchoolYear", OldValue, True)
            End If
        End Set
    End Property

    ReadOnly Property UseSchoolYear_Label As String
        Get
            Dim sRes As String = ""
            ' The label key has no suffix, unlike the tooltip key further down.
            If UserGetLabelDsc("UseSchoolYear", sRes) = False Then sRes = XperiosLanguage.GetLanguageString("UseSchoolYear", "Use School Year")
            Return sRes
        End Get
    End Property

    ReadOnly Property UseSchoolYear_Visible As Boolean
        Get
            ' Example: Notspecified for UseSchoolYear keeps the field visible, and an explicit
            ' Hide removes it.
            Select Case UserCodeCheckVisibility("UseSchoolYear")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UseSchoolYear_ToolTip As String
        Get
            Dim sRes = UserDefinedToolTip("UseSchoolYear")

            ' Falls back to the language text Enter Use School Year under the key
            ' UseSchoolYear_ToolTip.
            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UseSchoolYear_ToolTip", "Enter Use School Year")
            Return sRes
        End Get
    End Property

    ''' <Summary>UseSEN Property</Summary>
    <VSEditor("tblConfiguration", "UseSEN")>
    Public Property UseSEN As Boolean
        Get
            ' Returns early in design mode, before ItemModel is read.
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseSEN
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.UseSEN
                ' The bChanged result governs only the notification; PropertyModified below is
                ' unconditional.
                Dim bChanged = ChangePropertyValue(ItemModel.UseSEN, value, "UseSEN")
                If bChanged Then RaisePropertyChanged("UseSEN")
                ' Example: the model holds True and value is False; UseSEN is raised when bChanged
                ' is True, then PropertyModified("UseSEN", True, True) runs.
                PropertyModified("UseSEN", OldValue, True)
            End If
        End Set
    End Property

    ReadOnly Property UseSEN_Label As String
        Get
            Dim sRes As String = ""
            ' The key UseSEN is also the literal text fragment Use SEN, so the fallback reads Use
            ' SEN when no translation replaces it.
            If UserGetLabelDsc("UseSEN", sRes) = False Then sRes = XperiosLanguage.GetLanguageString("UseSEN", "Use SEN")
            Return sRes
        End Get
    End Property

    ReadOnly Property UseSEN_Visible As Boolean
        Get
            ' A Hide from the customisation hook overrides the visible-by-default rule.
            Select Case UserCodeCheckVisibility("UseSEN")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UseSEN_ToolTip As String
        Get
            Dim sRes = UserDefinedToolTip("UseSEN")

            ' Both a Nothing and an empty custom tooltip lead to this fallback.
            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UseSEN_ToolTip", "Enter Use SEN")
            Return sRes
        End Get
    End Property

    ''' <Summary>UseShareInfo Property</Summary>
    <VSEditor("tblConfiguration", "UseShareInfo")>
    Public Property UseShareInfo As Boolean
        Get
            ' The getter's result is False whenever no record is bound.
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseShareInfo
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.UseShareInfo
                ' The current model value, the new value and the name UseShareInfo are all passed
                ' to ChangePropertyValue.
                Dim bChanged = ChangePropertyValue(ItemModel.UseShareInfo, value, "UseShareInfo")
                If bChanged Then RaisePropertyChanged("UseShareInfo")
                ' Passes the value captured before the write, not the value now held by the model.
                PropertyModified("UseShareInfo", OldValue, True)
            End If
        End Set
    End Property

    ReadOnly Property UseShareInfo_Label As String
        Get
            Dim sRes As String = ""
            ' The label falls back to the key UseShareInfo and the literal text Use Share Info.
            If UserGetLabelDsc("UseShareInfo", sRes) = False Then sRes = XperiosLanguage.GetLanguageString("UseShareInfo", "Use Share Info")
            Return sRes
        End Get
    End Property

    ReadOnly Property UseShareInfo_Visible As Boolean
        Get
            ' Evaluated on each read, with the same mapping as the other _Visible members.
            Select Case UserCodeCheckVisibility("UseShareInfo")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UseShareInfo_ToolTip As String
        Get
            Dim sRes = UserDefinedToolTip("UseShareInfo")
            ' Example: an empty result for UseShareInfo yields the resource string for
            ' UseShareInfo_ToolTip with the literal text Enter Use Share Info.
            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UseShareInfo_ToolTip", "Enter Use Share Info")
            Return sRes
        End Get
    End Property

    ''' <Summary>UseSpecialAccess Property</Summary>
    <VSEditor("tblConfiguration", "UseSpecialAccess")>
    Public Property UseSpecialAccess As Boolean
        Get
            ' Returning early here keeps designers from touching ItemModel.
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseSpecialAccess
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.UseSpecialAccess
                ' Whether a change counts is decided inside ChangePropertyValue, and this setter
                ' only acts on its answer.
                Dim bChanged = ChangePropertyValue(ItemModel.UseSpecialAccess, value, "UseSpecialAccess")
                If bChanged Then RaisePropertyChanged("UseSpecialAccess")
                ' Reached on every write while a model exists, whatever bChanged holds.
                PropertyModified("UseSpecialAccess", OldValue, True)
            End If
        End Set
    End Property

    ReadOnly Property UseSpecialAccess_Label As String
        Get
            Dim sRes As String = ""
            ' Returns the user's label when UserGetLabelDsc succeeds, otherwise the language
            ' string under the key UseSpecialAccess.
            If UserGetLabelDsc("UseSpecialAccess", sRes) = False Then sRes = XperiosLanguage.GetLanguageString("UseSpecialAccess", "Use Special Access")
            Return sRes
        End Get
    End Property

    ReadOnly Property UseSpecialAccess_Visible As Boolean
        Get
            ' Any unexpected enum value falls to Case Else and hides the field.
            Select Case UserCodeCheckVisibility("UseSpecialAccess")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UseSpecialAccess_ToolTip As String
        Get
            Dim sRes = UserDefinedToolTip("UseSpecialAccess")
            ' The literal text Enter Use Special Access goes with the key
            ' UseSpecialAccess_ToolTip.
            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UseSpecialAccess_ToolTip", "Enter Use Special Access")
            Return sRes
        End Get
    End Property

    ''' <Summary>UseSubsidy Property</Summary>
    <VSEditor("tblConfiguration", "UseSubsidy")>
    Public Property UseSubsidy As Boolean
        Get
            ' Design mode returns the Boolean default, False, without reading the model.
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseSubsidy
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.UseSubsidy
                ' Example: the model holds False and value is True; ChangePropertyValue gets
                ' (False, True, "UseSubsidy") and its result decides the notification.
                Dim bChanged = ChangePropertyValue(ItemModel.UseSubsidy, value, "UseSubsidy")
                If bChanged Then RaisePropertyChanged("UseSubsidy")
                ' Records the previous value False in that example, after the notification step.
                PropertyModified("UseSubsidy", OldValue, True)
            End If
        End Set
    End Property

    ReadOnly Property UseSubsidy_Label As String
        Get
            Dim sRes As String = ""
            ' The fallback uses the key UseSubsidy and the literal text Use Subsidy.
            If UserGetLabelDsc("UseSubsidy", sRes) = False Then sRes = XperiosLanguage.GetLanguageString("UseSubsidy", "Use Subsidy")
            Return sRes
        End Get
    End Property

    ReadOnly Property UseSubsidy_Visible As Boolean
        Get
            ' Show and Notspecified both return True, and only Hide or an unknown value hides the
            ' field.
            Select Case UserCodeCheckVisibility("UseSubsidy")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UseSubsidy_ToolTip As String
        Get
            Dim sRes = UserDefinedToolTip("UseSubsidy")
            ' The language lookup happens only when the user-defined tooltip is empty.
            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UseSubsidy_ToolTip", "Enter Use Subsidy")
            Return sRes
        End Get
    End Property

    ''' <Summary>UseTeacherBreakAllowance Property</Summary>
    <VSEditor("tblConfiguration", "UseTeacherBreakAllowance")>
    Public Property UseTeacherBreakAllowance As Boolean
        Get
            ' The early return keeps designers from needing a bound record.
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseTeacherBreakAllowance
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.UseTeacherBreakAllowance
                ' The notification below depends only on this Boolean result.
                Dim bChanged = ChangePropertyValue(ItemModel.UseTeacherBreakAllowance, value, "UseTeacherBreakAllowance")
                If bChanged Then RaisePropertyChanged("UseTeacherBreakAllowance")
                ' Runs after any notification, with the value captured before the write.
                PropertyModified("UseTeacherBreakAllowance", OldValue, True)
            End If
        End Set
    End Property

    ReadOnly Property UseTeacherBreakAllowance_Label As String
        Get
            Dim sRes As String = ""
            ' Written as a block If, with the same logic as the single-line label getters: the
            ' resource is used only when the hook returns False.
            If UserGetLabelDsc("UseTeacherBreakAllowance", sRes) = False Then
                sRes = XperiosLanguage.GetLanguageString("UseTeacherBreakAllowance", "Use Teacher Break Allowance")
            End If
            Return sRes
        End Get
    End Property

    ReadOnly Property UseTeacherBreakAllowance_Visible As Boolean
        Get
            ' Example: Hide for UseTeacherBreakAllowance gives False, and Notspecified gives True.
            Select Case UserCodeCheckVisibility("UseTeacherBreakAllowance")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UseTeacherBreakAllowance_ToolTip As String
        Get
            Dim sRes = UserDefinedToolTip("UseTeacherBreakAllowance")

            ' The resource key carries the _ToolTip suffix, so it does not collide with the label
            ' key.
            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UseTeacherBreakAllowance_ToolTip", "Enter Use Teacher Break Allowance")
            Return sRes
        End Get
    End Property

    ''' <Summary>UseTeacherContracts Property</Summary>
    <VSEditor("tblConfiguration", "UseTeacherContracts")>
    Public Property UseTeacherContracts As Boolean
        Get
            ' No bound record or design mode means the value reads as False.
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseTeacherContracts
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.UseTeacherContracts
                ' The name UseTeacherContracts must match the declaration for the notification to
                ' reach bindings.
                Dim bChanged = ChangePropertyValue(ItemModel.UseTeacherContracts, value, "UseTeacherContracts")
                If bChanged Then RaisePropertyChanged("UseTeacherContracts")
                ' Unconditional, unlike the notification above it.
                PropertyModified("UseTeacherContracts", OldValue, True)
            End If
        End Set
    End Property

    ReadOnly Property UseTeacherContracts_Label As String
        Get
            Dim sRes As String = ""
            ' When the hook returns True, sRes keeps whatever the hook left in it.
            If UserGetLabelDsc("UseTeacherContracts", sRes) = False Then
                sRes = XperiosLanguage.GetLanguageString("UseTeacherContracts", "Use Teacher Contracts")
            End If
            Return sRes
        End Get
    End Property

    ReadOnly Property UseTeacherContracts_Visible As Boolean
        Get
            ' The same visibility mapping as every other field in this class.
            Select Case UserCodeCheckVisibility("UseTeacherContracts")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UseTeacherContracts_ToolTip As String
        Get
            Dim sRes = UserDefinedToolTip("UseTeacherContracts")

            ' The fallback text is Enter Use Teacher Contracts.
            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UseTeacherContracts_ToolTip", "Enter Use Teacher Contracts")
            Return sRes
        End Get
    End Property

    ''' <Summary>UseTeacherTravelAllowance Property</Summary>
    <VSEditor("tblConfiguration", "UseTeacherTravelAllowance")>
    Public Property UseTeacherTravelAllowance As Boolean
        Get
            ' Design-time reads never reach ItemModel.
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseTeacherTravelAllowance
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.UseTeacherTravelAllowance
                ' Example: the model holds True and value is True; bChanged decides whether
                ' UseTeacherTravelAllowance is raised, and PropertyModified still receives True as
                ' the old value.
                Dim bChanged = ChangePropertyValue(ItemModel.UseTeacherTravelAllowance, value, "UseTeacherTravelAllowance")
                If bChanged Then RaisePropertyChanged("UseTeacherTravelAllowance")
                PropertyModified("UseTeacherTravelAllowance", OldValue, True)
            End If
        End Set
    End Property

    ReadOnly Property UseTeacherTravelAllowance_Label As String
        Get
            Dim sRes As String = ""
            ' A False return from the hook selects the language string under the key
            ' UseTeacherTravelAllowance.
            If UserGetLabelDsc("UseTeacherTravelAllowance", sRes) = False Then
                sRes = XperiosLanguage.GetLanguageString("UseTeacherTravelAllowance", "Use Teacher Travel Allowance")
            End If
            Return sRes
        End Get
    End Property

    ReadOnly Property UseTeacherTravelAllowance_Visible As Boolean
        Get
            ' Hide from the customisation hook gives False; Show or no rule gives True.
            Select Case UserCodeCheckVisibility("UseTeacherTravelAllowance")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Dim AMode = ViewMode
                Return True
            Case Else
                Return False
            End Select
        End Get
    End Property

    ReadOnly Property UseTeacherTravelAllowance_ToolTip As String
        Get
            Dim sRes = UserDefinedToolTip("UseTeacherTravelAllowance")

            ' Returns the custom tooltip as it stands, unless it is empty, in which case the
            ' resource text under UseTeacherTravelAllowance_ToolTip is used.
            If sRes = "" Then sRes = XperiosLanguage.GetLanguageString("UseTeacherTravelAllowance_ToolTip", "Enter Use Teacher Travel Allowance")
            Return sRes
        End Get
    End Property
End Class
