' Exposes configuration fields stored on ItemModel to bound views, each field as a value property
' plus companion properties for label, visibility, tooltip and, for some fields, display text.
' Getters read ItemModel, or return fixed values in design mode so the designer can render without
' a loaded model. Setters go through ChangePropertyValue, raise PropertyChanged for the field and
' any dependent companion only when that call reports a change, and then always call
' PropertyModified with the prior value. Label, tooltip, formatted and visibility lookups first
' ask the user-level hooks (UserGetLabelDsc, UserDefinedToolTip, UserGetFormattedValue,
' UserCodeCheckVisibility) and fall back to localized text or ViewMode rules only when those hooks
' give nothing. Modules is an integer bit mask, which Modules_Formatted decodes into names.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel


    ''' <summary>
    ''' Visibility is resolved in two stages. The per-field user override from
    ''' UserCodeCheckVisibility("InvoiceFooter") wins when it returns Hide or Show, and only
    ''' Notspecified falls through to the ViewMode default. A result outside those three cases
    ''' reaches End Get and yields False, the Boolean default.
    ''' </summary>
    Public ReadOnly Property InvoiceFooter_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceFooter")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Browser
                            ' In Browser mode a footer with no text is hidden. VB's = ""
                            ' comparison is also True for Nothing, so a null footer hides too.
                            ' Every other view mode shows the field whatever it holds.
                            If InvoiceFooter = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The user-defined tooltip takes priority. An empty result falls back to the localized string
    ''' under key "InvoiceFooter_ToolTip", with the English text passed as the default when no
    ''' translation exists.
    ''' </summary>
    Public ReadOnly Property InvoiceFooter_ToolTip As String
        Get
            Dim sTT = UserDefinedToolTip("InvoiceFooter")
            If sTT = "" Then sTT = XperiosLanguage.GetLanguageString("InvoiceFooter_ToolTip", "Enter Invoice Footer")
            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' This Guid value maps straight onto ItemModel.Language. The attribute names table
    ''' tblConfiguration and column Language, the same pair used by the other VSEditor properties in
    ''' this class.
    ''' </summary>
    <VSEditor("tblConfiguration", "Language")>
    Public Property Language As System.Guid
        Get
            ' In design mode this returns a fixed parsed Guid without touching ItemModel, so the
            ' designer can bind even though no model exists.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returning Nothing from a Guid getter gives the structure's default value, not a
                ' null reference, so bindings always receive a Guid.
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.Language

            End If
        End Get
        Set(ByVal value As System.Guid)
            ' With no model loaded the assignment is dropped: nothing is stored, no change event
            ' is raised and PropertyModified is not called.
            If Not ItemModel Is Nothing Then
                ' The prior value is captured before ChangePropertyValue runs, so PropertyModified
                ' reports what the model held before this assignment.
                Dim oldValue = ItemModel.Language
                ' Both notifications fire only when ChangePropertyValue returns True.
                ' Language_LanguageLK is raised alongside so any binding on that companion
                ' property re-reads it after the Guid changes.
                If ChangePropertyValue(ItemModel.Language, value, "Language") Then
                    RaisePropertyChanged("Language")
                    RaisePropertyChanged("Language_LanguageLK")
                End If


                ' This sits outside the If, so it runs on every assignment while a model exists,
                ' even when ChangePropertyValue reported no change. Every setter in this class
                ' follows the same order and passes True as the third argument.
                PropertyModified("Language", oldValue, True)


            End If
        End Set
    End Property

    ''' <summary>
    ''' The user-level label hook gets the first chance. When it returns False, the localized string
    ''' under key "Language" is used, with "Language" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Language_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Language", sLabel) Then

                sLabel = XperiosLanguage.GetLanguageString("Language", "Language")

            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the inner Select Case has no statements in either branch, so control
    ''' reaches Return True for Browser, System and every other view mode alike. Only an explicit
    ''' Hide from the user override hides this field.
    ''' </summary>
    Public ReadOnly Property Language_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Language")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Browser, TortenixCoreEnums.ViewModes.System
                        Case Else
                    End Select

                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip resolves the same way as the label: a user-defined text first, then the
    ''' localized "Language_ToolTip" entry.
    ''' </summary>
    Public ReadOnly Property Language_ToolTip As String
        Get
            Dim sTT = UserDefinedToolTip("Language")
            If sTT = "" Then sTT = XperiosLanguage.GetLanguageString("Language_ToolTip", "Enter Language")
            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' The user formatting hook is tried first. If it returns False, a stored date is rendered with
    ''' the pattern dd-MMM-yy: a two-digit day, the abbreviated month name and a two-digit year,
    ''' joined by hyphens. When no date is set, the result stays the empty string.
    ''' </summary>
    Public ReadOnly Property LastDDSubmission_Formatted As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("LastDDSubmission", sFormatted) Then
                ' The month abbreviation comes from CurrentUICulture rather than CurrentCulture,
                ' so it follows the display language of the thread reading the property.
                If LastDDSubmission.HasValue Then sFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastDDSubmission)
            End If
            Return sFormatted
        End Get
    End Property

    ''' <summary>
    ''' Nothing here means no submission date is recorded. That null state drives
    ''' LastDDSubmission_IsChecked, LastDDSubmission_Visible and the empty formatted text.
    ''' </summary>
    <VSEditor("tblConfiguration", "LastDDSubmission")>
    Public Property LastDDSubmission As System.DateTime?
        Get
            ' Design mode returns a fixed date so the designer has a value to bind and format.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' A missing model and a model whose date has no value both end at the final Return
                ' Nothing, so callers see the same null either way.
                If ItemModel Is Nothing Then Return Nothing
                If ItemModel.LastDDSubmission.HasValue Then
                    Return ItemModel.LastDDSubmission

                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.DateTime?)
            ' Assigning Nothing is allowed here and clears the stored date. This differs from the
            ' string setter further down, which ignores Nothing.
            If Not ItemModel Is Nothing Then
                Dim oldValue = ItemModel.LastDDSubmission
                ' On a real change three properties are refreshed: the value, its formatted text,
                ' and its visibility, because Browser mode hides the field once the date is
                ' cleared.
                If ChangePropertyValue(ItemModel.LastDDSubmission, value, "LastDDSubmission") Then
                    RaisePropertyChanged("LastDDSubmission")
                    RaisePropertyChanged("LastDDSubmission_Formatted")

                    'do not show if no date entered
                    RaisePropertyChanged("LastDDSubmission_Visible")
                End If

                ' This is reported even when the assignment left the date unchanged, provided a
                ' model is loaded.
                PropertyModified("LastDDSubmission", oldValue, True)



            End If
        End Set
    End Property

    ''' <summary>
    ''' The label follows the same rule as the other fields: a user text first, otherwise the
    ''' localized "LastDDSubmission" entry.
    ''' </summary>
    Public ReadOnly Property LastDDSubmission_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("LastDDSubmission", sLabel) Then

                sLabel = XperiosLanguage.GetLanguageString("LastDDSubmission", "Last DDSubmission")

            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Presents the nullable date as a checkbox. The getter is True exactly when LastDDSubmission
    ''' has a value.
    ''' </summary>
    Public Property LastDDSubmission_IsChecked As Boolean
        Get
            Return LastDDSubmission.HasValue
        End Get
        Set(value As Boolean)
            ' The old value recorded here is the previous checked state as a Boolean, not the
            ' previous date.
            Dim oldValue = LastDDSubmission.HasValue
            ' Checking assigns today's date with the time part removed by .Date, and does so
            ' through the LastDDSubmission setter, so that setter's own notifications and its
            ' PropertyModified call fire as well. Setting True while a date already exists
            ' replaces it with today's date. Setting False assigns Nothing, which clears the date.
            If value Then
                'date enabled
                LastDDSubmission = CDate(DateTime.Now.Date)
            Else
                'date disabled
                LastDDSubmission = Nothing
            End If
            ' These two notifications are raised on every assignment, including when the inner
            ' setter stored nothing because no model is loaded.
            RaisePropertyChanged("LastDDSubmission_IsChecked")
            RaisePropertyChanged("LastDDSubmission_Visible")

            ' When a model is loaded, one toggle therefore produces two PropertyModified calls:
            ' one under "LastDDSubmission" with the old date, then this one under
            ' "LastDDSubmission_IsChecked" with the old Boolean.
            PropertyModified("LastDDSubmission_IsChecked", oldValue, True)


        End Set
    End Property

    ''' <summary>
    ''' With no override, Browser mode hides the field while no date is set, and all other modes
    ''' show it. The LastDDSubmission setter and IsChecked raise this property's change so the view
    ''' re-evaluates it.
    ''' </summary>
    Public ReadOnly Property LastDDSubmission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastDDSubmission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Browser
                            ' Is Nothing on a nullable Date is True when it has no value, so a
                            ' cleared date hides the field in Browser mode.
                            If LastDDSubmission Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip comes from the user-defined text when present, else from the localized
    ''' "LastDDSubmission_ToolTip" entry.
    ''' </summary>
    Public ReadOnly Property LastDDSubmission_ToolTip As String
        Get
            Dim sTT = UserDefinedToolTip("LastDDSubmission")
            If sTT = "" Then sTT = XperiosLanguage.GetLanguageString("LastDDSubmission_ToolTip", "Enter Last DDSubmission")
            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean mapped to ItemModel.ManagePayClaims. Both design mode and a missing model
    ''' read as False.
    ''' </summary>
    <VSEditor("tblConfiguration", "ManagePayClaims")>
    Public Property ManagePayClaims As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel Is Nothing Then Return False
                Return ItemModel.ManagePayClaims

            End If
        End Get
        Set(ByVal value As Boolean)
            ' Only the field's own name is raised on change, because no companion property here
            ' derives from this value.
            If Not ItemModel Is Nothing Then
                Dim oldValue = ItemModel.ManagePayClaims
                If ChangePropertyValue(ItemModel.ManagePayClaims, value, "ManagePayClaims") Then
                    RaisePropertyChanged("ManagePayClaims")
                End If


                PropertyModified("ManagePayClaims", oldValue, True)


            End If
        End Set
    End Property

    ''' <summary>
    ''' The label comes from the user hook or the localized "ManagePayClaims" entry, in that order.
    ''' </summary>
    Public ReadOnly Property ManagePayClaims_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ManagePayClaims", sLabel) Then

                sLabel = XperiosLanguage.GetLanguageString("ManagePayClaims", "Manage Pay Claims")

            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' As with Language, the default branch shows the field in every view mode, and only a
    ''' user-code Hide removes it.
    ''' </summary>
    Public ReadOnly Property ManagePayClaims_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ManagePayClaims")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Browser, TortenixCoreEnums.ViewModes.System
                        Case Else
                    End Select

                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user tooltip wins; otherwise the localized "ManagePayClaims_ToolTip" text is used.
    ''' </summary>
    Public ReadOnly Property ManagePayClaims_ToolTip As String
        Get
            Dim sTT = UserDefinedToolTip("ManagePayClaims")
            If sTT = "" Then sTT = XperiosLanguage.GetLanguageString("ManagePayClaims_ToolTip", "Enter Manage Pay Claims")
            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag on ItemModel that reads False without a model and in design mode. Its setter
    ''' follows the same capture, change, notify and PropertyModified order as the other fields.
    ''' </summary>
    <VSEditor("tblConfiguration", "ManualDebtorAccountNo")>
    Public Property ManualDebtorAccountNo As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel Is Nothing Then Return False
                Return ItemModel.ManualDebtorAccountNo

            End If
        End Get
        Set(ByVal value As Boolean)
            If Not ItemModel Is Nothing Then
                Dim oldValue = ItemModel.ManualDebtorAccountNo
                If ChangePropertyValue(ItemModel.ManualDebtorAccountNo, value, "ManualDebtorAccountNo") Then
                    RaisePropertyChanged("ManualDebtorAccountNo")
                End If


                ' The modification is reported with the captured prior value, whether or not
                ' ChangePropertyValue saw a difference.
                PropertyModified("ManualDebtorAccountNo", oldValue, True)


            End If
        End Set
    End Property

    ''' <summary>
    ''' The label resolves through the user hook first, then the localized key of the same name.
    ''' </summary>
    Public ReadOnly Property ManualDebtorAccountNo_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ManualDebtorAccountNo", sLabel) Then

                sLabel = XperiosLanguage.GetLanguageString("ManualDebtorAccountNo", "Manual Debtor Account No")

            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' No view-mode rule applies by default, so the flag is shown unless the user override returns
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property ManualDebtorAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ManualDebtorAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Browser, TortenixCoreEnums.ViewModes.System
                        Case Else
                    End Select

                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip falls back to the localized "ManualDebtorAccountNo_ToolTip" entry when no user
    ''' text is defined.
    ''' </summary>
    Public ReadOnly Property ManualDebtorAccountNo_ToolTip As String
        Get
            Dim sTT = UserDefinedToolTip("ManualDebtorAccountNo")
            If sTT = "" Then sTT = XperiosLanguage.GetLanguageString("ManualDebtorAccountNo_ToolTip", "Enter Manual Debtor Account No")
            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries MaxLength 4000 for the tblConfiguration column
    ''' MarketingPreferenceText.
    ''' </summary>
    <VSEditor("tblConfiguration", "MarketingPreferenceText", MaxLength:=4000)>
    Public Property MarketingPreferenceText As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a literal containing the property name, so the designer
                ' shows which field the box binds to.
                Return "(MarketingPreferenceText Value)"
            Else
                ' Without a model the getter returns Nothing, which Browser-mode visibility treats
                ' the same as empty text.
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.MarketingPreferenceText

            End If
        End Get
        Set(ByVal value As String)
            ' Unlike the other setters, this one also ignores Nothing. If a binding pushes
            ' Nothing, the model keeps its existing text and no PropertyModified is reported, so
            ' clearing the field requires assigning "".
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                Dim oldValue = ItemModel.MarketingPreferenceText
                ' Only a reported change raises PropertyChanged. No formatted or visibility
                ' companion is refreshed here, even though Browser visibility depends on the text.
                If ChangePropertyValue(ItemModel.MarketingPreferenceText, value, "MarketingPreferenceText") Then
                    RaisePropertyChanged("MarketingPreferenceText")
                End If


                PropertyModified("MarketingPreferenceText", oldValue, True)


            End If
        End Set
    End Property

    ''' <summary>
    ''' The label is the user-supplied text or the localized "MarketingPreferenceText" entry.
    ''' </summary>
    Public ReadOnly Property MarketingPreferenceText_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("MarketingPreferenceText", sLabel) Then

                sLabel = XperiosLanguage.GetLanguageString("MarketingPreferenceText", "Marketing Preference Text")

            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' With no override, Browser mode hides the field when its text is empty, and other modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property MarketingPreferenceText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MarketingPreferenceText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Browser
                            ' The = "" test is True for both Nothing and the empty string, so
                            ' either hides the field in Browser mode.
                            If MarketingPreferenceText = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip follows the user-first, localized-second rule.
    ''' </summary>
    Public ReadOnly Property MarketingPreferenceText_ToolTip As String
        Get
            Dim sTT = UserDefinedToolTip("MarketingPreferenceText")
            If sTT = "" Then sTT = XperiosLanguage.GetLanguageString("MarketingPreferenceText_ToolTip", "Enter Marketing Preference Text")
            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Byte limits the value to 0–255. Design mode shows 1.
    ''' </summary>
    <VSEditor("tblConfiguration", "MaxNumberOfMonthlyInstallments")>
    Public Property MaxNumberOfMonthlyInstallments As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Returning Nothing from a Byte getter yields 0, so a missing model reads exactly
                ' like a stored 0.
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.MaxNumberOfMonthlyInstallments

            End If
        End Get
        Set(ByVal value As Byte)
            If Not ItemModel Is Nothing Then
                Dim oldValue = ItemModel.MaxNumberOfMonthlyInstallments
                ' The change is notified only for this field, and PropertyModified always follows
                ' while a model exists.
                If ChangePropertyValue(ItemModel.MaxNumberOfMonthlyInstallments, value, "MaxNumberOfMonthlyInstallments") Then
                    RaisePropertyChanged("MaxNumberOfMonthlyInstallments")
                End If


                PropertyModified("MaxNumberOfMonthlyInstallments", oldValue, True)


            End If
        End Set
    End Property

    ''' <summary>
    ''' The label falls back to the localized key "MaxNumberOfMonthlyInstallments".
    ''' </summary>
    Public ReadOnly Property MaxNumberOfMonthlyInstallments_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("MaxNumberOfMonthlyInstallments", sLabel) Then

                sLabel = XperiosLanguage.GetLanguageString("MaxNumberOfMonthlyInstallments", "Max Number Of Monthly Installments")

            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The default branch is empty for each view mode, so the field shows unless user code hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property MaxNumberOfMonthlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MaxNumberOfMonthlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Browser, TortenixCoreEnums.ViewModes.System
                        Case Else
                    End Select

                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user tooltip has priority over the localized entry.
    ''' </summary>
    Public ReadOnly Property MaxNumberOfMonthlyInstallments_ToolTip As String
        Get
            Dim sTT = UserDefinedToolTip("MaxNumberOfMonthlyInstallments")
            If sTT = "" Then sTT = XperiosLanguage.GetLanguageString("MaxNumberOfMonthlyInstallments_ToolTip", "Enter Max Number Of Monthly Installments")
            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Also a Byte in the range 0–255. Design mode yields 1, and a missing model yields 0 through
    ''' Return Nothing.
    ''' </summary>
    <VSEditor("tblConfiguration", "MinimumAgeForContactInfo")>
    Public Property MinimumAgeForContactInfo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.MinimumAgeForContactInfo

            End If
        End Get
        Set(ByVal value As Byte)
            If Not ItemModel Is Nothing Then
                Dim oldValue = ItemModel.MinimumAgeForContactInfo
                ' Notifications depend on ChangePropertyValue's result, while PropertyModified
                ' below does not.
                If ChangePropertyValue(ItemModel.MinimumAgeForContactInfo, value, "MinimumAgeForContactInfo") Then
                    RaisePropertyChanged("MinimumAgeForContactInfo")
                End If


                PropertyModified("MinimumAgeForContactInfo", oldValue, True)


            End If
        End Set
    End Property

    ''' <summary>
    ''' The label is taken from the user hook, else from the localized "MinimumAgeForContactInfo"
    ''' entry.
    ''' </summary>
    Public ReadOnly Property MinimumAgeForContactInfo_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("MinimumAgeForContactInfo", sLabel) Then

                sLabel = XperiosLanguage.GetLanguageString("MinimumAgeForContactInfo", "Minimum Age For Contact Info")

            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' It is visible by default in every view mode, and only an explicit Hide from user code
    ''' removes it.
    ''' </summary>
    Public ReadOnly Property MinimumAgeForContactInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MinimumAgeForContactInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Browser, TortenixCoreEnums.ViewModes.System
                        Case Else
                    End Select

                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip uses the localized "MinimumAgeForContactInfo_ToolTip" text when no user tooltip
    ''' exists.
    ''' </summary>
    Public ReadOnly Property MinimumAgeForContactInfo_ToolTip As String
        Get
            Dim sTT = UserDefinedToolTip("MinimumAgeForContactInfo")
            If sTT = "" Then sTT = XperiosLanguage.GetLanguageString("MinimumAgeForContactInfo_ToolTip", "Enter Minimum Age For Contact Info")
            Return sTT
        End Get
    End Property

    ''' <summary>
    ''' Decodes the Modules bit mask into names joined by " And ", unless the user formatting hook
    ''' supplies text. Thirteen bits, 1 through 4096, are tested in the fixed order below rather
    ''' than by bit value, and output follows that order. For example, Modules = 11 (1 + 2 + 8)
    ''' gives "Tuition And Resources And Exams". Bits outside these thirteen add nothing, and 0
    ''' yields "".
    ''' </summary>
    Public ReadOnly Property Modules_Formatted As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("Modules", sFormatted) Then
                If (Modules And 1) <> CInt(0) Then
                    ' The separator is added only once a name is already present, so the text
                    ' never starts with " And ". This pattern repeats for every bit.
                    If sFormatted <> "" Then sFormatted = sFormatted & " And "
                    sFormatted = sFormatted & "Tuition"
                End If
                ' The 1024 bit is tested second although it is numerically larger. For example,
                ' Modules = 1040 (1024 + 16) gives "Consultations And Audition".
                If (Modules And 1024) <> CInt(0) Then
                    If sFormatted <> "" Then sFormatted = sFormatted & " And "
                    sFormatted = sFormatted & "Consultations"
                End If
                If (Modules And 128) <> CInt(0) Then
                    If sFormatted <> "" Then sFormatted = sFormatted & " And "
                    sFormatted = sFormatted & "Appraise"
                End If
                If (Modules And 16) <> CInt(0) Then
                    If sFormatted <> "" Then sFormatted = sFormatted & " And "
                    sFormatted = sFormatted & "Audition"
                End If
                If (Modules And 2) <> CInt(0) Then
                    If sFormatted <> "" Then sFormatted = sFormatted & " And "
                    sFormatted = sFormatted & "Resources"
                End If
                If (Modules And 2048) <> CInt(0) Then
                    If sFormatted <> "" Then sFormatted = sFormatted & " And "
                    sFormatted = sFormatted & "Room Hire"
                End If
                If (Modules And 256) <> CInt(0) Then
                    If sFormatted <> "" Then sFormatted = sFormatted & " And "
                    sFormatted = sFormatted & "Study"
                End If
                If (Modules And 32) <> CInt(0) Then
                    If sFormatted <> "" Then sFormatted = sFormatted & " And "
                    sFormatted = sFormatted & "Events"
                End If
                If (Modules And 4) <> CInt(0) Then
                    If sFormatted <> "" Then sFormatted = sFormatted & " And "
                    sFormatted = sFormatted & "Groups"
                End If
                ' The 4096 bit is the highest value tested, so any higher bits in the mask are
                ' silently left out of the text.
                If (Modules And 4096) <> CInt(0) Then
                    If sFormatted <> "" Then sFormatted = sFormatted & " And "
                    sFormatted = sFormatted & "TimeManager"
                End If
                If (Modules And 512) <> CInt(0) Then
                    If sFormatted <> "" Then sFormatted = sFormatted & " And "
                    sFormatted = sFormatted & "Vision"
                End If
                If (Modules And 64) <> CInt(0) Then
                    If sFormatted <> "" Then sFormatted = sFormatted & " And "
                    sFormatted = sFormatted & "Rapport"
                End If
                If (Modules And 8) <> CInt(0) Then
                    If sFormatted <> "" Then sFormatted = sFormatted & " And "
                    sFormatted = sFormatted & "Exams"
                End If

            End If
            Return sFormatted
        End Get
    End Property

    ''' <summary>
    ''' An Integer bit mask where each set bit enables one module, as decoded by Modules_Formatted.
    ''' Design mode returns 1, which Modules_Formatted renders as "Tuition".
    ''' </summary>
    <VSEditor("tblConfiguration", "Modules")>
    Public Property Modules As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Return Nothing in an Integer getter yields 0, the mask with no modules set.
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.Modules

            End If
        End Get
        Set(ByVal value As Integer)
            If Not ItemModel Is Nothing Then
                Dim oldValue = ItemModel.Modules
                ' Modules_Formatted is raised with the value because its text is computed from
                ' this mask on every read.
                If ChangePropertyValue(ItemModel.Modules, value, "Modules") Then
                    RaisePropertyChanged("Modules")
                    RaisePropertyChanged("Modules_Formatted")
                End If


                PropertyModified("Modules", oldValue, True)


            End If
        End Set
    End Property

    ''' <summary>
    ''' The label comes from the user hook or the localized "Modules" entry.
    ''' </summary>
    Public ReadOnly Property Modules_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Modules", sLabel) Then

                sLabel = XperiosLanguage.GetLanguageString("Modules", "Modules")

            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' With no override, Browser mode hides the field when no bit is set, and other modes always
    ''' show it.
    ''' </summary>
    Public ReadOnly Property Modules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Modules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Browser
                            If Modules = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Tuition entry of the Modules choice, keyed "Modules_Tuition" for the user
    ''' override. Unlike the field-level properties, it consults no ViewMode, and Notspecified
    ''' yields True in all modes.
    ''' </summary>
    Public ReadOnly Property Modules_Tuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Modules_Tuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Consultations option is the name Modules_Formatted prints for bit 1024. It is shown
    ''' unless the user override says Hide.
    ''' </summary>
    Public ReadOnly Property Modules_Consultations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Modules_Consultations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Appraise option corresponds to bit 128 in Modules_Formatted, and the same
    ''' override-then-True rule applies.
    ''' </summary>
    Public ReadOnly Property Modules_Appraise_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Modules_Appraise")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' For the Audition option (bit 16), only "Modules_Audition" returning Hide removes it.
    ''' </summary>
    Public ReadOnly Property Modules_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Modules_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' For the Resources option (bit 2), Notspecified falls back to visible.
    ''' </summary>
    Public ReadOnly Property Modules_Resources_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Modules_Resources")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key is "Modules_RoomHire" without a space, although Modules_Formatted prints "Room Hire"
    ''' for bit 2048.
    ''' </summary>
    Public ReadOnly Property Modules_RoomHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Modules_RoomHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Study option (bit 256) is visible unless overridden.
    ''' </summary>
    Public ReadOnly Property Modules_Study_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Modules_Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Events option (bit 32) defaults to visible in every view mode.
    ''' </summary>
    Public ReadOnly Property Modules_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Modules_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Groups option (bit 4) follows the shared override rule.
    ''' </summary>
    Public ReadOnly Property Modules_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Modules_Groups")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The TimeManager option (bit 4096) is the highest bit Modules_Formatted names.
    ''' </summary>
    Public ReadOnly Property Modules_TimeManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Modules_TimeManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Vision option (bit 512) is shown unless the user override returns Hide.
    ''' </summary>
    Public ReadOnly Property Modules_Vision_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Modules_Vision")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Rapport option (bit 64) uses the same two-stage rule with an always-True default.
    ''' </summary>
    Public ReadOnly Property Modules_Rapport_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Modules_Rapport")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Exams option (bit 8) is the last name Modules_Formatted appends when its bit is set.
    ''' </summary>
    Public ReadOnly Property Modules_Exams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Modules_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'the default behavior.
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip for the whole Modules field uses the user text first, then the localized
    ''' "Modules_ToolTip" entry.
    ''' </summary>
    Public ReadOnly Property Modules_ToolTip As String
        Get
            Dim sTT = UserDefinedToolTip("Modules")
            If sTT = "" Then sTT = XperiosLanguage.GetLanguageString("Modules_ToolTip", "Select either the modules to use")
            Return sTT
        End Get
    End Property

End Class
