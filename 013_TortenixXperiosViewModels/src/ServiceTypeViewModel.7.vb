' Exposes the fields of one service-type record to a bound view, with each field offering a value
' plus label, visibility and tooltip companions. A value getter reads from ItemModel when one is
' attached, falls back to a named lookup on LKServiceTypeViewModel otherwise, and returns
' placeholders in design mode. Setters write only to ItemModel: they capture the old value, pass
' the new one through ChangePropertyValue, raise change notifications for the field and any
' derived properties when it reports a change, then report the old value to PropertyModified.
' Labels, tooltips and formatted text each try a user hook first and fall back to XperiosLanguage
' strings with English defaults. Visibility lets a user hook force Hide or Show, and otherwise
' hides some empty fields in card view.
Imports Tortenix.Xperios.Core
Partial Public Class ServiceTypeViewModel

    Public ReadOnly Property ServiceTypeFullDsc_ToolTip As String
        Get
            ' A user-defined tooltip wins; VB string equality treats Nothing as equal to "", so a
            ' missing override also falls through to the localized text keyed by the field name
            ' plus "_ToolTip".
            Dim res = Me.UserDefinedToolTip("ServiceTypeFullDsc")
            If res = "" Then res = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc_ToolTip", "Enter Service Type Full")
            Return res
        End Get
    End Property


    ''' <summary>
    ''' VSEditor binds the property to the ServiceTypeSubTitle column of tblServiceType and passes
    ''' the editor a maximum length of 100 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public Property ServiceTypeSubTitle As String
        Get
            ' In design mode no model exists, so a fixed placeholder lets the designer render the
            ' field with visible text.
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeSubTitle Value)"
            ' An attached ItemModel takes precedence over the lookup view model; when neither is
            ' present the getter yields Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeSubTitle
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                ' The lookup view model is read by column name, so the string must match the
                ' column name exactly or no value is found.
                Return Me.LKServiceTypeViewModel.GetValue(Of String)("ServiceTypeSubTitle")
            End If
            Return Nothing

        End Get
        Set(value As String)
            ' A Nothing value is dropped without touching the model, so this setter cannot clear
            ' the field to Nothing; an empty string is still written. Without an ItemModel the
            ' assignment is also silently ignored.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs, so PropertyModified
                ' receives the value as it was before the change.
                Dim orig = ItemModel.ServiceTypeSubTitle
                ' ChangePropertyValue returns True only when it reports a change, and that result
                ' alone decides whether the change notification is raised.
                Dim chk = ChangePropertyValue(Of String)(ItemModel.ServiceTypeSubTitle, value, "ServiceTypeSubTitle")
                If chk = True Then RaisePropertyChanged("ServiceTypeSubTitle")
                ' PropertyModified runs whether or not ChangePropertyValue reported a change, so
                ' every assignment reaching this point is recorded with the original value.
                PropertyModified(Of String)("ServiceTypeSubTitle", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeSubTitle_Label As String
        Get
            Dim res As String = ""
            ' UserGetLabelDsc fills res through its second argument when it returns True;
            ' otherwise the localized string keyed by the bare field name is used, defaulting to
            ' "Service Type Sub Title".
            If UserGetLabelDsc("ServiceTypeSubTitle", res) = False Then
                res = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property ServiceTypeSubTitle_Visible As Boolean
        Get
            ' Resolution order: a user hook returning Hide or Show decides outright; Notspecified
            ' falls through to the default rule below.
            Select Case UserCodeCheckVisibility("ServiceTypeSubTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditViewMode.Card Then
                        ' In card view an empty title hides the field, and because "" comparison
                        ' also matches Nothing, a field with no value is hidden too. In any other
                        ' view mode the field shows.
                        If Me.ServiceTypeSubTitle = "" Then Return False
                    End If
                    Return True
            End Select
            ' Reached only for a hook result other than the three listed values, which hides the
            ' field.
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeSubTitle_ToolTip As String
        Get
            ' Same override-then-localized pattern as the other tooltips, defaulting to "Enter
            ' Service Type Sub Title".
            Dim res = Me.UserDefinedToolTip("ServiceTypeSubTitle")
            If res = "" Then res = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle_ToolTip", "Enter Service Type Sub Title")
            Return res
        End Get
    End Property


    ''' <summary>
    ''' Bound to the ServiceTypeTitle column with an editor maximum length of 100 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public Property ServiceTypeTitle As String
        Get
            ' Design-mode placeholder, so the designer shows text without a model.
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeTitle Value)"
            ' ItemModel first, then the lookup view model by column name, then Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeTitle
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of String)("ServiceTypeTitle")
            End If
            Return Nothing

        End Get
        Set(value As String)
            ' Nothing is ignored; with no ItemModel the setter also does nothing.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                ' Old value captured before the change so PropertyModified can report it.
                Dim orig = ItemModel.ServiceTypeTitle
                Dim chk = ChangePropertyValue(Of String)(ItemModel.ServiceTypeTitle, value, "ServiceTypeTitle")
                If chk = True Then RaisePropertyChanged("ServiceTypeTitle")
                ' Recorded even when ChangePropertyValue reported no change.
                PropertyModified(Of String)("ServiceTypeTitle", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeTitle_Label As String
        Get
            Dim res As String = ""
            ' User label override first, then the localized "ServiceTypeTitle" string with an
            ' English default.
            If UserGetLabelDsc("ServiceTypeTitle", res) = False Then
                res = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property ServiceTypeTitle_Visible As Boolean
        Get
            ' Hook result Hide or Show is final; Notspecified applies the card-view rule.
            Select Case UserCodeCheckVisibility("ServiceTypeTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditViewMode.Card Then
                        ' Card view hides the title when it is Nothing or empty; other modes
                        ' always show it.
                        If Me.ServiceTypeTitle = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeTitle_ToolTip As String
        Get
            ' User tooltip first, then the localized tooltip string.
            Dim res = Me.UserDefinedToolTip("ServiceTypeTitle")
            If res = "" Then res = XperiosLanguage.GetLanguageString("ServiceTypeTitle_ToolTip", "Enter Service Type Title")
            Return res
        End Get
    End Property


    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public Property ShowInCatalog As Boolean
        Get
            ' Design mode shows the box unchecked.
            If Bootstrapper.IsDesignMode = True Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.ShowInCatalog
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)("ShowInCatalog")
            End If
            ' Returning Nothing from a Boolean property yields False, so with no model and no
            ' lookup the flag reads unchecked.
            Return Nothing

        End Get
        Set(value As Boolean)
            ' Boolean setters have no Nothing guard because a Boolean cannot be Nothing; only a
            ' missing ItemModel stops the write.
            If ItemModel IsNot Nothing Then
                Dim orig = ItemModel.ShowInCatalog
                Dim chk = ChangePropertyValue(Of Boolean)(ItemModel.ShowInCatalog, value, "ShowInCatalog")
                ' Notification is raised only when a change was reported, but the modification
                ' below is recorded regardless.
                If chk = True Then RaisePropertyChanged("ShowInCatalog")
                PropertyModified(Of Boolean)("ShowInCatalog", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ShowInCatalog_Label As String
        Get
            Dim res As String = ""
            ' User label override first, then the localized "ShowInCatalog" string.
            If UserGetLabelDsc("ShowInCatalog", res) = False Then
                res = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Card view adds no condition for this flag, so when the hook returns
                    ' Notspecified the checkbox is shown in every view mode.
                    If Me.ViewMode = EditViewMode.Card Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ShowInCatalog_ToolTip As String
        Get
            ' User tooltip first, then the localized tooltip string.
            Dim res = Me.UserDefinedToolTip("ShowInCatalog")
            If res = "" Then res = XperiosLanguage.GetLanguageString("ShowInCatalog_ToolTip", "Enter Show In Catalog")
            Return res
        End Get
    End Property


    ''' <summary>
    ''' Bound to the SignTandCsText column with an editor maximum length of 4000 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public Property SignTandCsText As String
        Get
            ' Design-mode placeholder text.
            If Bootstrapper.IsDesignMode = True Then Return "(SignTandCsText Value)"
            ' ItemModel first, then the lookup view model, then Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.SignTandCsText
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of String)("SignTandCsText")
            End If
            Return Nothing

        End Get
        Set(value As String)
            ' Nothing is ignored, and the write needs an attached ItemModel.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                ' Old value captured before ChangePropertyValue runs, then passed to
                ' PropertyModified.
                Dim orig = ItemModel.SignTandCsText
                Dim chk = ChangePropertyValue(Of String)(ItemModel.SignTandCsText, value, "SignTandCsText")
                If chk = True Then RaisePropertyChanged("SignTandCsText")
                PropertyModified(Of String)("SignTandCsText", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SignTandCsText_Label As String
        Get
            Dim res As String = ""
            ' User label override first, then the localized string with the default "Sign Tand Cs
            ' Text".
            If UserGetLabelDsc("SignTandCsText", res) = False Then
                res = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property SignTandCsText_Visible As Boolean
        Get
            ' Hook result Hide or Show is final; Notspecified applies the card-view rule.
            Select Case UserCodeCheckVisibility("SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditViewMode.Card Then
                        ' Card view hides the text when it is Nothing or empty.
                        If Me.SignTandCsText = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SignTandCsText_ToolTip As String
        Get
            ' User tooltip first, then the localized tooltip string.
            Dim res = Me.UserDefinedToolTip("SignTandCsText")
            If res = "" Then res = XperiosLanguage.GetLanguageString("SignTandCsText_ToolTip", "Enter Sign Tand Cs Text")
            Return res
        End Get
    End Property


    <VSEditor("tblServiceType", "SLABased")>
    Public Property SLABased As Boolean
        Get
            ' Design mode shows the flag as False.
            If Bootstrapper.IsDesignMode = True Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.SLABased
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)("SLABased")
            End If
            ' Nothing converts to False for a Boolean, so the flag reads False when no source is
            ' available.
            Return Nothing

        End Get
        Set(value As Boolean)
            ' Written only when an ItemModel is attached.
            If ItemModel IsNot Nothing Then
                Dim orig = ItemModel.SLABased
                Dim chk = ChangePropertyValue(Of Boolean)(ItemModel.SLABased, value, "SLABased")
                If chk = True Then RaisePropertyChanged("SLABased")
                ' Recorded as modified even without a reported change.
                PropertyModified(Of Boolean)("SLABased", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SLABased_Label As String
        Get
            Dim res As String = ""
            ' The fallback label is the column name itself, because the default text passed is
            ' "SLABased".
            If UserGetLabelDsc("SLABased", res) = False Then
                res = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property SLABased_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the other flags, card view imposes no extra condition, so
                    ' Notspecified always shows the field.
                    If Me.ViewMode = EditViewMode.Card Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SLABased_ToolTip As String
        Get
            ' User tooltip first, then the localized tooltip string.
            Dim res = Me.UserDefinedToolTip("SLABased")
            If res = "" Then res = XperiosLanguage.GetLanguageString("SLABased_ToolTip", "Enter SLABased")
            Return res
        End Get
    End Property


    ''' <summary>
    ''' Renders the StartDateOption bit flags as readable text unless UserGetFormattedValue supplies
    ''' the text itself by returning True. Bit 1 adds "Start ASAP", bit 2 adds "Start of Term or
    ''' Half Term" and bit 4 adds "Start Next Term", in that order. For example, a value of 5 has
    ''' bits 1 and 4 set and gives "Start ASAP And Start Next Term". A value of 0 gives "", and bits
    ''' 8 and above add no text.
    ''' </summary>
    Public ReadOnly Property StartDateOption_Formatted As String
        Get
            Dim res As String = ""
            If UserGetFormattedValue("StartDateOption", res) = False Then
                If (Me.StartDateOption And 1) = 1 Then
                    ' The joiner is added only when earlier text exists, so a single flag never
                    ' produces a leading " And ".
                    If res <> "" Then res += " And "
                    res += "Start ASAP"
                End If

                ' For example, a value of 6 has bits 2 and 4 set and gives "Start of Term or Half
                ' Term And Start Next Term".
                If (Me.StartDateOption And 2) = 2 Then
                    If res <> "" Then res += " And "
                    res += "Start of Term or Half Term"
                End If


                If (Me.StartDateOption And 4) = 4 Then
                    If res <> "" Then res += " And "
                    res += "Start Next Term"
                End If
            End If
            Return res
        End Get
    End Property

    <VSEditor("tblServiceType", "StartDateOption")>
    Public Property StartDateOption As Byte
        Get
            ' Design mode returns 1, which is the ASAP bit, so the built-in formatted text reads
            ' "Start ASAP".
            If Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.StartDateOption
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Byte)("StartDateOption")
            End If
            ' With no source the byte reads 0, meaning no flags set and an empty formatted string.
            Return 0

        End Get
        Set(value As Byte)
            ' The whole byte is replaced; callers toggling one option must combine bits themselves
            ' before assigning.
            If ItemModel IsNot Nothing Then
                Dim orig = ItemModel.StartDateOption
                Dim chk = ChangePropertyValue(Of Byte)(ItemModel.StartDateOption, value, "StartDateOption")
                If chk = True Then RaisePropertyChanged("StartDateOption")
                ' StartDateOption_Formatted derives from this byte, so it is notified too;
                ' otherwise bound text would keep showing the old flags.
                If chk = True Then RaisePropertyChanged("StartDateOption_Formatted")
                ' Recorded as modified whether or not a change was reported.
                PropertyModified(Of Byte)("StartDateOption", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDateOption_Label As String
        Get
            Dim res As String = ""
            ' User label override first, then the localized "StartDateOption" string.
            If UserGetLabelDsc("StartDateOption", res) = False Then
                res = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Card view adds no condition here, so Notspecified always shows the field.
                    If Me.ViewMode = EditViewMode.Card Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the individual option controls. Each is keyed separately in the user hook and
    ''' has no card-view rule, so Notspecified always shows it.
    ''' </summary>
    Public ReadOnly Property StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern, keyed by "StartDateOption_StartNextHalfTerm".
    ''' </summary>
    Public ReadOnly Property StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern, keyed by "StartDateOption_StartNextTerm".
    ''' </summary>
    Public ReadOnly Property StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDateOption_ToolTip As String
        Get
            Dim res = Me.UserDefinedToolTip("StartDateOption")
            ' The fallback tooltip is descriptive text rather than the usual "Enter ..." form.
            If res = "" Then res = XperiosLanguage.GetLanguageString("StartDateOption_ToolTip", "Define when students can start")
            Return res
        End Get
    End Property


    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public Property StartDateOverrun As Byte
        Get
            ' Design-mode value 1.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.StartDateOverrun
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Byte)("StartDateOverrun")
            End If
            ' With no source the value reads 0.
            Return 0

        End Get
        Set(value As Byte)
            ' The byte is stored as given; no range check is applied beyond the 0 to 255 of the
            ' Byte type.
            If ItemModel IsNot Nothing Then
                Dim orig = ItemModel.StartDateOverrun
                Dim chk = ChangePropertyValue(Of Byte)(ItemModel.StartDateOverrun, value, "StartDateOverrun")
                If chk = True Then RaisePropertyChanged("StartDateOverrun")
                ' Recorded as modified even without a reported change.
                PropertyModified(Of Byte)("StartDateOverrun", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDateOverrun_Label As String
        Get
            Dim res As String = ""
            ' User label override first, then the localized "StartDateOverrun" string.
            If UserGetLabelDsc("StartDateOverrun", res) = False Then
                res = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Card view imposes no condition, so Notspecified always shows the field.
                    If Me.ViewMode = EditViewMode.Card Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDateOverrun_ToolTip As String
        Get
            ' User tooltip first, then the localized tooltip string.
            Dim res = Me.UserDefinedToolTip("StartDateOverrun")
            If res = "" Then res = XperiosLanguage.GetLanguageString("StartDateOverrun_ToolTip", "Enter Start Date Overrun")
            Return res
        End Get
    End Property


    <VSEditor("tblServiceType", "StartDateUnderrun")>
    Public Property StartDateUnderrun As Byte
        Get
            ' Design-mode value 1.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.StartDateUnderrun
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Byte)("StartDateUnderrun")
            End If
            ' With no source the value reads 0.
            Return 0

        End Get
        Set(value As Byte)
            ' Written only when an ItemModel is attached; no range check beyond the Byte type.
            If ItemModel IsNot Nothing Then
                Dim orig = ItemModel.StartDateUnderrun
                Dim chk = ChangePropertyValue(Of Byte)(ItemModel.StartDateUnderrun, value, "StartDateUnderrun")
                If chk = True Then RaisePropertyChanged("StartDateUnderrun")
                ' Recorded as modified even without a reported change.
                PropertyModified(Of Byte)("StartDateUnderrun", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDateUnderrun_Label As String
        Get
            Dim res As String = ""
            ' User label override first, then the localized "StartDateUnderrun" string.
            If UserGetLabelDsc("StartDateUnderrun", res) = False Then
                res = XperiosLanguage.GetLanguageString("StartDateUnderrun", "Start Date Underrun")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property StartDateUnderrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateUnderrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Card view imposes no condition, so Notspecified always shows the field.
                    If Me.ViewMode = EditViewMode.Card Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDateUnderrun_ToolTip As String
        Get
            Dim res = Me.UserDefinedToolTip("StartDateUnderrun")
            ' The fallback tooltip describes the value as a count of days before the end of term.
            If res = "" Then res = XperiosLanguage.GetLanguageString("StartDateUnderrun_ToolTip", "No of days before the end of term when start must be next term")
            Return res
        End Get
    End Property


    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public Property TeacherActivityType As System.Nullable(Of Guid)
        Get
            ' Design mode returns a non-null Guid, so HasValue is True and
            ' TeacherActivityType_IsChecked reads checked in the designer.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Both branches produce the model's nullable value: a set Guid is returned, and an
                ' unset one becomes Nothing.
                If ItemModel.TeacherActivityType.HasValue = True Then
                    Return ItemModel.TeacherActivityType
                Else
                    Return Nothing
                End If
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                ' The lookup view model is read as a nullable Guid, so a missing value stays
                ' Nothing rather than becoming a default Guid.
                Return Me.LKServiceTypeViewModel.GetValue(Of System.Nullable(Of Guid))("TeacherActivityType")
            End If
            Return Nothing

        End Get
        Set(value As System.Nullable(Of Guid))
            ' Unlike the string setters there is no Nothing guard, so assigning Nothing clears the
            ' reference; TeacherActivityType_IsChecked relies on this.
            If ItemModel IsNot Nothing Then
                Dim orig = ItemModel.TeacherActivityType
                Dim chk = ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.TeacherActivityType, value, "TeacherActivityType")
                If chk = True Then RaisePropertyChanged("TeacherActivityType")
                ' TeacherActivityType_Visible and the lookup-selection property both depend on
                ' this value, so they are notified along with it.
                If chk = True Then RaisePropertyChanged("TeacherActivityType_Visible")
                If chk = True Then RaisePropertyChanged("TeacherActivityType_TeacherActivityTypeLK")
                PropertyModified(Of System.Nullable(Of Guid))("TeacherActivityType", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherActivityType_Label As String
        Get
            Dim res As String = ""
            ' User label override first, then the localized "TeacherActivityType" string; the
            ' label is also reused in the checkbox message title.
            If UserGetLabelDsc("TeacherActivityType", res) = False Then
                res = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' A checkbox view of whether a teacher activity type is set. Reading it reflects HasValue.
    ''' </summary>
    Public Property TeacherActivityType_IsChecked As Boolean
        Get
            Return Me.TeacherActivityType.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state before the change, passed to PropertyModified as the original
            ' value.
            Dim chk = Me.TeacherActivityType.HasValue
            ' Unchecking clears the Guid through the TeacherActivityType setter, which raises its
            ' own notifications.
            If value = False Then
                Me.TeacherActivityType = Nothing
            Else
                ' When no entries exist a message is shown and nothing is assigned, so the value
                ' stays Nothing. Once the notifications below fire, the box reads unchecked again.
                If Me.AvailableTeacherActivityTypeLK.Count = 0 Then
                    DisplayMessage("Select " & TeacherActivityType_Label, "No 'Teacher Activity Types' found. Please close this form and define at least one 'Teacher Activity Type' in order to select this option")
                Else
                    ' Checking picks the first available entry as the default selection.
                    Me.TeacherActivityType_TeacherActivityTypeLK = Me.AvailableTeacherActivityTypeLK(0)
                    RaisePropertyChanged("TeacherActivityType_TeacherActivityTypeLK")
                End If
            End If
            ' These notifications are raised on every assignment, including the failed-check case,
            ' so a bound checkbox resyncs with HasValue.
            RaisePropertyChanged("TeacherActivityType_IsChecked")
            RaisePropertyChanged("TeacherActivityType_Visible")
            ' Recorded even when the checked state did not actually change.
            PropertyModified(Of Boolean)("TeacherActivityType_IsChecked", chk, True)
        End Set
    End Property

    Public ReadOnly Property TeacherActivityType_Visible As Boolean
        Get
            ' Hook result Hide or Show is final; Notspecified applies the card-view rule.
            Select Case UserCodeCheckVisibility("TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditViewMode.Card Then
                        ' On a nullable Guid, "Is Nothing" means no value, so card view hides the
                        ' field when no type is set.
                        If Me.TeacherActivityType Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_ToolTip As String
        Get
            ' User tooltip first, then the localized tooltip string.
            Dim res = Me.UserDefinedToolTip("TeacherActivityType")
            If res = "" Then res = XperiosLanguage.GetLanguageString("TeacherActivityType_ToolTip", "Enter Teacher Activity Type")
            Return res
        End Get
    End Property


    ''' <summary>
    ''' Bound to the TermsAndConditions column with an editor maximum length of 10000 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public Property TermsAndConditions As String
        Get
            ' Design-mode placeholder text.
            If Bootstrapper.IsDesignMode = True Then Return "(TermsAndConditions Value)"
            ' ItemModel first, then the lookup view model, then Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.TermsAndConditions
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of String)("TermsAndConditions")
            End If
            Return Nothing

        End Get
        Set(value As String)
            ' Nothing is ignored and the field cannot be cleared to Nothing here; an empty string
            ' is still written.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                ' Old value captured before the change so PropertyModified can report it.
                Dim orig = ItemModel.TermsAndConditions
                Dim chk = ChangePropertyValue(Of String)(ItemModel.TermsAndConditions, value, "TermsAndConditions")
                If chk = True Then RaisePropertyChanged("TermsAndConditions")
                ' Recorded as modified even without a reported change.
                PropertyModified(Of String)("TermsAndConditions", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TermsAndConditions_Label As String
        Get
            Dim res As String = ""
            ' User label override first, then the localized "TermsAndConditions" string.
            If UserGetLabelDsc("TermsAndConditions", res) = False Then
                res = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TermsAndConditions_Visible As Boolean
        Get
            ' Hook result Hide or Show is final; Notspecified applies the card-view rule.
            Select Case UserCodeCheckVisibility("TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditViewMode.Card Then
                        ' Card view hides the text when it is Nothing or empty.
                        If Me.TermsAndConditions = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TermsAndConditions_ToolTip As String
        Get
            ' User tooltip first, then the localized tooltip string.
            Dim res = Me.UserDefinedToolTip("TermsAndConditions")
            If res = "" Then res = XperiosLanguage.GetLanguageString("TermsAndConditions_ToolTip", "Enter Terms And Conditions")
            Return res
        End Get
    End Property


    ''' <summary>
    ''' Bound to the TermsAndConditionsURL column with an editor maximum length of 200 characters.
    ''' The value is stored as plain text and not checked for format.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public Property TermsAndConditionsURL As String
        Get
            ' Design-mode placeholder text.
            If Bootstrapper.IsDesignMode = True Then Return "(TermsAndConditionsURL Value)"
            ' ItemModel first, then the lookup view model, then Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.TermsAndConditionsURL
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of String)("TermsAndConditionsURL")
            End If
            Return Nothing

        End Get
        Set(value As String)
            ' Nothing is ignored, and the write needs an attached ItemModel.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                ' Old value captured before the change so PropertyModified can report it.
                Dim orig = ItemModel.TermsAndConditionsURL
                Dim chk = ChangePropertyValue(Of String)(ItemModel.TermsAndConditionsURL, value, "TermsAndConditionsURL")
                If chk = True Then RaisePropertyChanged("TermsAndConditionsURL")
                ' Recorded as modified even without a reported change.
                PropertyModified(Of String)("TermsAndConditionsURL", orig, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TermsAndConditionsURL_Label As String
        Get
            Dim res As String = ""
            ' User label override first, then the localized string with the default "Terms And
            ' Conditions URL".
            If UserGetLabelDsc("TermsAndConditionsURL", res) = False Then
                res = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TermsAndConditionsURL_Visible As Boolean
        Get
            ' Hook result Hide or Show is final; Notspecified applies the card-view rule.
            Select Case UserCodeCheckVisibility("TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EditViewMode.Card Then
                        ' Card view hides the field when the URL is Nothing or empty.
                        If Me.TermsAndConditionsURL = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TermsAndConditionsURL_ToolTip As String
        Get
            ' User tooltip first, then the localized tooltip string.
            Dim res = Me.UserDefinedToolTip("TermsAndConditionsURL")
            If res = "" Then res = XperiosLanguage.GetLanguageString("TermsAndConditionsURL_ToolTip", "Enter Terms And Conditions URL")
            Return res
        End Get
    End Property


End Class
