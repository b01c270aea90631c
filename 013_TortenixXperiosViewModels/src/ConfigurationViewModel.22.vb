' Exposes a run of Boolean configuration settings to a bound view as read/write properties backed
' by ItemModel, each with read-only _Label, _Visible and _ToolTip companions. Reads go straight to
' ItemModel and return False in design mode or when no model is loaded. Writes go through
' ChangePropertyValue, raise a change notification only when it reports True, and then pass the
' old and new value to PropertyModified either way. Labels and tool tips first try the user
' overrides (UserGetLabelDsc, UserDefinedToolTip), then fall back to XperiosLanguage with an
' English default. Visibility comes from UserCodeCheckVisibility, and the unspecified case shows
' the field whatever ViewMode holds.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy


Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Label text for the UseDepartment setting. The key "UseDepartment" is used both for the user
    ''' override lookup and for the language table, so renaming it changes both sources at once.
    ''' </summary>
    Public ReadOnly Property UseDepartment_Label As String
        Get
            ' If UserGetLabelDsc reports True, whatever result holds afterwards is returned
            ' unchanged. This empty start value is what comes back if the call leaves result
            ' untouched.
            Dim result As String = ""
            ' A False return means no user label applies, so the language string keyed
            ' "UseDepartment" is used, with "Use Department" as the text when the table has no
            ' entry.
            If UserGetLabelDsc("UseDepartment", result) = False Then result = XperiosLanguage.GetLanguageString("UseDepartment", "Use Department")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Trace of the outcomes: Hide gives False, Show gives True, Notspecified gives True, and any
    ''' other value of the enum falls to the outer Case Else and gives False.
    ''' </summary>
    Public ReadOnly Property UseDepartment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseDepartment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only a Case Else, so in the unspecified case the field
                    ' is shown for every ViewMode. A Case for a particular mode placed above Case
                    ' Else would narrow that.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                ' Any result other than the three named members hides the field, so a member added
                ' to CheckVisibilityEnum is hidden here until it gets its own Case.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tip takes precedence. The language lookup is reached only when that tip comes
    ''' back empty.
    ''' </summary>
    Public ReadOnly Property UseDepartment_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseDepartment")
            ' In Visual Basic a string compared with "" is also equal when it is Nothing, so a
            ' missing tip and an empty tip both fall back to the key "UseDepartment_ToolTip",
            ' which is the label key plus the _ToolTip suffix.
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseDepartment_ToolTip", "Enter Use Department")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Use Ethnic Groups (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseEthnicGroups")>
    Public Property UseEthnicGroups() As Boolean
        Get
            ' In design mode the getter returns False without touching ItemModel, so a designer
            ' surface shows the setting unticked even when no model exists.
            If IsDesignMode = True Then
                Return False
            Else
                ' With no ItemModel loaded the setting reads as False, the same as a stored False,
                ' so callers cannot tell the two cases apart through this property.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseEthnicGroups
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            ' When ItemModel is Nothing the assignment is dropped silently: nothing is stored, no
            ' notification is raised and PropertyModified is not called.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue receives
                ' ItemModel.UseEthnicGroups, because that call may update the model. Reading it
                ' afterwards could hand the new value to PropertyModified twice.
                Dim OldValue As Boolean = ItemModel.UseEthnicGroups
                ' Only a True result raises PropertyChanged. The name passed is the property's own
                ' name, which is what a binding on UseEthnicGroups listens for.
                If ChangePropertyValue(ItemModel.UseEthnicGroups, value, "UseEthnicGroups") = True Then RaisePropertyChanged("UseEthnicGroups")
                ' PropertyModified runs whatever ChangePropertyValue returned. For example, True
                ' written over True still calls PropertyModified("UseEthnicGroups", True, True),
                ' while an accepted change from False to True first raises PropertyChanged and
                ' then calls PropertyModified("UseEthnicGroups", False, True).
                PropertyModified("UseEthnicGroups", OldValue, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for UseEthnicGroups, resolved from the user override first and then from the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property UseEthnicGroups_Label As String
        Get
            Dim result As String = ""
            ' The language key matches the property name exactly. "Use Ethnic Groups" is only the
            ' default passed to GetLanguageString.
            If UserGetLabelDsc("UseEthnicGroups", result) = False Then result = XperiosLanguage.GetLanguageString("UseEthnicGroups", "Use Ethnic Groups")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility comes only from UserCodeCheckVisibility("UseEthnicGroups"). The stored value of
    ''' UseEthnicGroups plays no part, so the field can be shown while the setting is False.
    ''' </summary>
    Public ReadOnly Property UseEthnicGroups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseEthnicGroups")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read but not compared, so edit, view or any other mode all yield
                    ' True here.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                ' Unrecognised visibility results hide this field rather than show it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tool tip for UseEthnicGroups. The override is looked up under the bare property name, but
    ''' the language fallback uses the suffixed key.
    ''' </summary>
    Public ReadOnly Property UseEthnicGroups_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseEthnicGroups")
            ' Example: if no user tip is defined, the result is the language entry
            ' "UseEthnicGroups_ToolTip", or "Enter Use Ethnic Groups" when the table has none.
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseEthnicGroups_ToolTip", "Enter Use Ethnic Groups")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Use Faculty (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseFaculty")>
    Public Property UseFaculty() As Boolean
        Get
            ' IsDesignMode is tested before ItemModel, so design-time rendering never dereferences
            ' the model.
            If IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    ' The value is read from ItemModel on every call and not cached, so after
                    ' ItemModel is replaced the next read reflects the new model.
                    Return ItemModel.UseFaculty
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            ' The guard means writes made before a model is loaded are lost rather than queued.
            If ItemModel IsNot Nothing Then
                ' OldValue holds the model's value as it was before ChangePropertyValue, for use
                ' in the PropertyModified call below.
                Dim OldValue As Boolean = ItemModel.UseFaculty
                ' A binding sees the change to "UseFaculty" only when ChangePropertyValue reports
                ' True. A False result leaves bound controls without a notification.
                If ChangePropertyValue(ItemModel.UseFaculty, value, "UseFaculty") = True Then RaisePropertyChanged("UseFaculty")
                ' Example: writing False over True gives PropertyModified("UseFaculty", True,
                ' False), after a PropertyChanged if ChangePropertyValue returned True.
                PropertyModified("UseFaculty", OldValue, value)
            End If
        End Set
    End Property

    Public ReadOnly Property UseFaculty_Label As String
        Get
            Dim result As String = ""
            ' If a user label exists for "UseFaculty" it replaces the "Use Faculty" default
            ' entirely. The language table is not consulted in that case.
            If UserGetLabelDsc("UseFaculty", result) = False Then result = XperiosLanguage.GetLanguageString("UseFaculty", "Use Faculty")
            Return result
        End Get
    End Property

    Public ReadOnly Property UseFaculty_Visible As Boolean
        Get
            ' Hide and Show from the user check are final. Only Notspecified reaches the ViewMode
            ' branch.
            Select Case UserCodeCheckVisibility("UseFaculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With a single Case Else, the ViewMode value cannot change the outcome in the
                    ' unspecified branch.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseFaculty_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseFaculty")
            ' Both Nothing and "" from UserDefinedToolTip lead to the "UseFaculty_ToolTip"
            ' language lookup.
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseFaculty_ToolTip", "Enter Use Faculty")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Use FSM (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseFSM")>
    Public Property UseFSM() As Boolean
        Get
            ' Design mode short-circuits to False, so the model's stored value for UseFSM is never
            ' shown at design time.
            If IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseFSM
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            ' Nothing is recorded when no ItemModel is loaded, so PropertyModified sees only
            ' writes made while a model exists.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.UseFSM
                ' ChangePropertyValue decides whether the write counts as a change, and only then
                ' is "UseFSM" announced to bindings.
                If ChangePropertyValue(ItemModel.UseFSM, value, "UseFSM") = True Then RaisePropertyChanged("UseFSM")
                ' PropertyModified always gets the pre-call value as its second argument, so it
                ' can compare the old and new value itself even when no notification was raised.
                PropertyModified("UseFSM", OldValue, value)
            End If
        End Set
    End Property

    Public ReadOnly Property UseFSM_Label As String
        Get
            Dim result As String = ""
            ' "UseFSM" is both the override key and the language key. "Use FSM" is the default
            ' text.
            If UserGetLabelDsc("UseFSM", result) = False Then result = XperiosLanguage.GetLanguageString("UseFSM", "Use FSM")
            Return result
        End Get
    End Property

    Public ReadOnly Property UseFSM_Visible As Boolean
        Get
            ' Trace: Show returns True regardless of ViewMode, Hide returns False regardless of
            ' ViewMode, and only Notspecified consults the inner Select.
            Select Case UserCodeCheckVisibility("UseFSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select leaves the unspecified case shown under any ViewMode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseFSM_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseFSM")
            ' The fallback key "UseFSM_ToolTip" is distinct from the label key, so tip and label
            ' translations are kept apart.
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseFSM_ToolTip", "Enter Use FSM")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Use Funding (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseFunding")>
    Public Property UseFunding() As Boolean
        Get
            ' At design time UseFunding reads as False whatever ItemModel holds.
            If IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseFunding
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            ' The null guard covers the whole setter, including the OldValue read that would
            ' otherwise dereference Nothing.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.UseFunding
                ' RaisePropertyChanged("UseFunding") depends on a True result. An equal-value
                ' write that ChangePropertyValue rejects raises nothing.
                If ChangePropertyValue(ItemModel.UseFunding, value, "UseFunding") = True Then RaisePropertyChanged("UseFunding")
                ' This call sits outside the If, so it runs even when no PropertyChanged was
                ' raised.
                PropertyModified("UseFunding", OldValue, value)
            End If
        End Set
    End Property

    Public ReadOnly Property UseFunding_Label As String
        Get
            Dim result As String = ""
            ' GetLanguageString receives "Use Funding" as its default, which applies only when no
            ' user label exists.
            If UserGetLabelDsc("UseFunding", result) = False Then result = XperiosLanguage.GetLanguageString("UseFunding", "Use Funding")
            Return result
        End Get
    End Property

    Public ReadOnly Property UseFunding_Visible As Boolean
        Get
            ' The stored UseFunding value does not affect visibility; only the user visibility
            ' check and the fixed Notspecified rule do.
            Select Case UserCodeCheckVisibility("UseFunding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    ' Any other result hides UseFunding, so unhandled enum values fail closed.
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseFunding_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseFunding")
            ' An empty user tip counts as no tip, so a blank override cannot suppress the default
            ' "Enter Use Funding" text.
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseFunding_ToolTip", "Enter Use Funding")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Use Generic Email For SLA (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseGenericEmailForSLA")>
    Public Property UseGenericEmailForSLA() As Boolean
        Get
            ' Design mode returns False before ItemModel is checked, the same as every other
            ' Boolean setting here.
            If IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseGenericEmailForSLA
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.UseGenericEmailForSLA
                ' The property name in quotes must match UseGenericEmailForSLA exactly, or
                ' bindings on that property are not refreshed.
                If ChangePropertyValue(ItemModel.UseGenericEmailForSLA, value, "UseGenericEmailForSLA") = True Then RaisePropertyChanged("UseGenericEmailForSLA")
                ' Old and new value go to PropertyModified unconditionally, so a repeated write of
                ' the same value is still reported there.
                PropertyModified("UseGenericEmailForSLA", OldValue, value)
            End If
        End Set
    End Property

    Public ReadOnly Property UseGenericEmailForSLA_Label As String
        Get
            Dim result As String = ""
            ' The label key equals the property name. A user label returned by UserGetLabelDsc
            ' takes priority over "Use Generic Email For SLA".
            If UserGetLabelDsc("UseGenericEmailForSLA", result) = False Then result = XperiosLanguage.GetLanguageString("UseGenericEmailForSLA", "Use Generic Email For SLA")
            Return result
        End Get
    End Property

    Public ReadOnly Property UseGenericEmailForSLA_Visible As Boolean
        Get
            ' Visibility depends only on the user check for "UseGenericEmailForSLA", not on
            ' whether the option is switched on.
            Select Case UserCodeCheckVisibility("UseGenericEmailForSLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseGenericEmailForSLA_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseGenericEmailForSLA")
            ' Fallback uses "UseGenericEmailForSLA_ToolTip", giving "Enter Use Generic Email For
            ' SLA" when no translation exists.
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseGenericEmailForSLA_ToolTip", "Enter Use Generic Email For SLA")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' UseGenre (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseGenre")>
    Public Property UseGenre() As Boolean
        Get
            ' In design mode UseGenre always reads as False.
            If IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseGenre
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.UseGenre
                ' ChangePropertyValue receives the current model value, the new value and the
                ' name, and its Boolean result alone gates the notification.
                If ChangePropertyValue(ItemModel.UseGenre, value, "UseGenre") = True Then RaisePropertyChanged("UseGenre")
                PropertyModified("UseGenre", OldValue, value)
            End If
        End Set
    End Property

    Public ReadOnly Property UseGenre_Label As String
        Get
            Dim result As String = ""
            ' The language key is "UseGenre" and the default text is "Use Genre", used only when
            ' UserGetLabelDsc returns False.
            If UserGetLabelDsc("UseGenre", result) = False Then result = XperiosLanguage.GetLanguageString("UseGenre", "Use Genre")
            Return result
        End Get
    End Property

    Public ReadOnly Property UseGenre_Visible As Boolean
        Get
            ' Trace for "UseGenre": Notspecified gives True under any ViewMode, and anything other
            ' than Show or Notspecified gives False.
            Select Case UserCodeCheckVisibility("UseGenre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseGenre_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseGenre")
            ' When no user tip is set, "UseGenre_ToolTip" is looked up, with "Enter Use Genre" as
            ' its default.
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseGenre_ToolTip", "Enter Use Genre")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Use Gift Aid (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseGiftAid")>
    Public Property UseGiftAid() As Boolean
        Get
            ' The getter never throws on a missing model: design mode and a Nothing ItemModel both
            ' yield False.
            If IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseGiftAid
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.UseGiftAid
                ' Example: with the model at False and value True, a True result from
                ' ChangePropertyValue raises PropertyChanged("UseGiftAid"), and a False result
                ' skips it.
                If ChangePropertyValue(ItemModel.UseGiftAid, value, "UseGiftAid") = True Then RaisePropertyChanged("UseGiftAid")
                PropertyModified("UseGiftAid", OldValue, value)
            End If
        End Set
    End Property

    Public ReadOnly Property UseGiftAid_Label As String
        Get
            Dim result As String = ""
            ' A False from UserGetLabelDsc sends the lookup to the language table under
            ' "UseGiftAid".
            If UserGetLabelDsc("UseGiftAid", result) = False Then result = XperiosLanguage.GetLanguageString("UseGiftAid", "Use Gift Aid")
            Return result
        End Get
    End Property

    Public ReadOnly Property UseGiftAid_Visible As Boolean
        Get
            ' Only a Hide result from the user check removes UseGiftAid from view, apart from enum
            ' values outside the three handled members.
            Select Case UserCodeCheckVisibility("UseGiftAid")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseGiftAid_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseGiftAid")
            ' The tool tip is rebuilt on each read, so a changed user tip or language takes effect
            ' at the next binding refresh.
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseGiftAid_ToolTip", "Enter Use Gift Aid")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Use Groups (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseGroups")>
    Public Property UseGroups() As Boolean
        Get
            ' IsDesignMode is checked first, so UseGroups is False in the designer even if a model
            ' is attached.
            If IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseGroups
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.UseGroups
                ' The "UseGroups" notification depends on ChangePropertyValue returning True.
                If ChangePropertyValue(ItemModel.UseGroups, value, "UseGroups") = True Then RaisePropertyChanged("UseGroups")
                ' PropertyModified receives (OldValue, value), not the model's value after the
                ' call, so it sees what the caller asked for.
                PropertyModified("UseGroups", OldValue, value)
            End If
        End Set
    End Property

    Public ReadOnly Property UseGroups_Label As String
        Get
            Dim result As String = ""
            ' The default "Use Groups" text appears only when neither a user label nor a language
            ' entry exists.
            If UserGetLabelDsc("UseGroups", result) = False Then result = XperiosLanguage.GetLanguageString("UseGroups", "Use Groups")
            Return result
        End Get
    End Property

    Public ReadOnly Property UseGroups_Visible As Boolean
        Get
            ' The ViewMode branch is reached only when the user check returns Notspecified for
            ' "UseGroups".
            Select Case UserCodeCheckVisibility("UseGroups")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseGroups_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseGroups")
            ' Both an unset and an empty user tip lead to "UseGroups_ToolTip".
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseGroups_ToolTip", "Enter Use Groups")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Use Has Been In Care (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseHasBeenInCare")>
    Public Property UseHasBeenInCare() As Boolean
        Get
            ' Without a model, UseHasBeenInCare reads as False rather than raising an error.
            If IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseHasBeenInCare
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.UseHasBeenInCare
                ' The name string ties this write to bindings on UseHasBeenInCare, so a typo would
                ' leave the UI stale without any error.
                If ChangePropertyValue(ItemModel.UseHasBeenInCare, value, "UseHasBeenInCare") = True Then RaisePropertyChanged("UseHasBeenInCare")
                PropertyModified("UseHasBeenInCare", OldValue, value)
            End If
        End Set
    End Property

    Public ReadOnly Property UseHasBeenInCare_Label As String
        Get
            Dim result As String = ""
            ' Label precedence is user label first, then the "UseHasBeenInCare" language entry,
            ' then "Use Has Been In Care".
            If UserGetLabelDsc("UseHasBeenInCare", result) = False Then result = XperiosLanguage.GetLanguageString("UseHasBeenInCare", "Use Has Been In Care")
            Return result
        End Get
    End Property

    Public ReadOnly Property UseHasBeenInCare_Visible As Boolean
        Get
            ' The outcome does not depend on the current value of UseHasBeenInCare, only on the
            ' user visibility rule.
            Select Case UserCodeCheckVisibility("UseHasBeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseHasBeenInCare_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseHasBeenInCare")
            ' The fallback text "Enter Use Has Been In Care" is used only when the language table
            ' lacks "UseHasBeenInCare_ToolTip".
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseHasBeenInCare_ToolTip", "Enter Use Has Been In Care")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Use Interest (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseInterest")>
    Public Property UseInterest() As Boolean
        Get
            ' The design-mode check comes before the model check, so UseInterest reads as False in
            ' the designer.
            If IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseInterest
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.UseInterest
                ' ChangePropertyValue's result decides whether "UseInterest" is announced. The
                ' write itself is left to that call.
                If ChangePropertyValue(ItemModel.UseInterest, value, "UseInterest") = True Then RaisePropertyChanged("UseInterest")
                PropertyModified("UseInterest", OldValue, value)
            End If
        End Set
    End Property

    Public ReadOnly Property UseInterest_Label As String
        Get
            Dim result As String = ""
            ' The language key "UseInterest" is the property name, so label lookups follow any
            ' rename of the property.
            If UserGetLabelDsc("UseInterest", result) = False Then result = XperiosLanguage.GetLanguageString("UseInterest", "Use Interest")
            Return result
        End Get
    End Property

    Public ReadOnly Property UseInterest_Visible As Boolean
        Get
            ' Only the three handled members lead to a defined result. Anything else hides
            ' UseInterest.
            Select Case UserCodeCheckVisibility("UseInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseInterest_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseInterest")
            ' A user-defined tip that is empty behaves like none, giving "Enter Use Interest" or
            ' its translation.
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseInterest_ToolTip", "Enter Use Interest")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Use Is Carer (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseIsCarer")>
    Public Property UseIsCarer() As Boolean
        Get
            ' In the designer, UseIsCarer reads as False whatever the model holds.
            If IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseIsCarer
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.UseIsCarer
                ' Setting the same value again raises no notification if ChangePropertyValue
                ' returns False for it.
                If ChangePropertyValue(ItemModel.UseIsCarer, value, "UseIsCarer") = True Then RaisePropertyChanged("UseIsCarer")
                PropertyModified("UseIsCarer", OldValue, value)
            End If
        End Set
    End Property

    Public ReadOnly Property UseIsCarer_Label As String
        Get
            Dim result As String = ""
            ' "Use Is Carer" is the default used when neither a user label nor a translation
            ' exists for "UseIsCarer".
            If UserGetLabelDsc("UseIsCarer", result) = False Then result = XperiosLanguage.GetLanguageString("UseIsCarer", "Use Is Carer")
            Return result
        End Get
    End Property

    Public ReadOnly Property UseIsCarer_Visible As Boolean
        Get
            ' Trace for "UseIsCarer": Show returns True, Hide returns False, and Notspecified
            ' returns True for any ViewMode.
            Select Case UserCodeCheckVisibility("UseIsCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseIsCarer_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseIsCarer")
            ' The suffixed key "UseIsCarer_ToolTip" keeps the tip translation separate from the
            ' label translation.
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseIsCarer_ToolTip", "Enter Use Is Carer")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Use LAC (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseLAC")>
    Public Property UseLAC() As Boolean
        Get
            ' A design-time read of UseLAC yields False without consulting ItemModel.
            If IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseLAC
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.UseLAC
                ' The quoted name "UseLAC" must stay in step with the property name for bound
                ' controls to refresh.
                If ChangePropertyValue(ItemModel.UseLAC, value, "UseLAC") = True Then RaisePropertyChanged("UseLAC")
                PropertyModified("UseLAC", OldValue, value)
            End If
        End Set
    End Property

    Public ReadOnly Property UseLAC_Label As String
        Get
            Dim result As String = ""
            ' The user label for "UseLAC" overrides the "Use LAC" default whenever UserGetLabelDsc
            ' reports True.
            If UserGetLabelDsc("UseLAC", result) = False Then result = XperiosLanguage.GetLanguageString("UseLAC", "Use LAC")
            Return result
        End Get
    End Property

    Public ReadOnly Property UseLAC_Visible As Boolean
        Get
            ' Visibility of UseLAC comes from the user rule. An unknown result hides the field.
            Select Case UserCodeCheckVisibility("UseLAC")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseLAC_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseLAC")
            ' The language fallback is keyed "UseLAC_ToolTip", with "Enter Use LAC" as the default
            ' text.
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseLAC_ToolTip", "Enter Use LAC")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Use Local Authority (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseLocalAuthority")>
    Public Property UseLocalAuthority() As Boolean
        Get
            ' UseLocalAuthority reads False in design mode and when ItemModel is Nothing.
            If IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseLocalAuthority
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.UseLocalAuthority
                ' A notification for "UseLocalAuthority" follows only a True result from
                ' ChangePropertyValue.
                If ChangePropertyValue(ItemModel.UseLocalAuthority, value, "UseLocalAuthority") = True Then RaisePropertyChanged("UseLocalAuthority")
                PropertyModified("UseLocalAuthority", OldValue, value)
            End If
        End Set
    End Property

    Public ReadOnly Property UseLocalAuthority_Label As String
        Get
            Dim result As String = ""
            ' The label comes from the user override when present, otherwise from
            ' "UseLocalAuthority" in the language table.
            If UserGetLabelDsc("UseLocalAuthority", result) = False Then result = XperiosLanguage.GetLanguageString("UseLocalAuthority", "Use Local Authority")
            Return result
        End Get
    End Property

    Public ReadOnly Property UseLocalAuthority_Visible As Boolean
        Get
            ' Notspecified shows UseLocalAuthority in every ViewMode, because the inner Select has
            ' only Case Else.
            Select Case UserCodeCheckVisibility("UseLocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseLocalAuthority_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseLocalAuthority")
            ' A Nothing or empty user tip falls back to the "UseLocalAuthority_ToolTip"
            ' translation.
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseLocalAuthority_ToolTip", "Enter Use Local Authority")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Use Medical Notes (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseMedicalNotes")>
    Public Property UseMedicalNotes() As Boolean
        Get
            ' Guards keep the getter from touching ItemModel in the designer or when no model is
            ' loaded.
            If IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseMedicalNotes
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.UseMedicalNotes
                ' Example: writing True over False raises PropertyChanged("UseMedicalNotes") only
                ' when ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.UseMedicalNotes, value, "UseMedicalNotes") = True Then RaisePropertyChanged("UseMedicalNotes")
                PropertyModified("UseMedicalNotes", OldValue, value)
            End If
        End Set
    End Property

    Public ReadOnly Property UseMedicalNotes_Label As String
        Get
            Dim result As String = ""
            ' The default "Use Medical Notes" is reached only after both the user label and the
            ' language lookup provide nothing else.
            If UserGetLabelDsc("UseMedicalNotes", result) = False Then result = XperiosLanguage.GetLanguageString("UseMedicalNotes", "Use Medical Notes")
            Return result
        End Get
    End Property

    Public ReadOnly Property UseMedicalNotes_Visible As Boolean
        Get
            ' Only Show or Notspecified from the user check make UseMedicalNotes visible.
            Select Case UserCodeCheckVisibility("UseMedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseMedicalNotes_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UseMedicalNotes")
            ' The fallback key is the property name with _ToolTip appended, and its default is
            ' "Enter Use Medical Notes".
            If result = "" Then result = XperiosLanguage.GetLanguageString("UseMedicalNotes_ToolTip", "Enter Use Medical Notes")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Use Nationality (bit)
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConfiguration", "UseNationality")>
    Public Property UseNationality() As Boolean
        Get
            ' UseNationality reads False in design mode and when ItemModel is Nothing.
            If IsDesignMode = True Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UseNationality
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            ' Without a model the write is discarded and PropertyModified is not called.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.UseNationality
                ' ChangePropertyValue gets the current model value and the new one, and its True
                ' result alone triggers the "UseNationality" notification.
                If ChangePropertyValue(ItemModel.UseNationality, value, "UseNationality") = True Then RaisePropertyChanged("UseNationality")
                ' Runs after the optional notification and receives the value captured before the
                ' call, so old and new are reported even when nothing was announced.
                PropertyModified("UseNationality", OldValue, value)
            End If
        End Set
    End Property

    Public ReadOnly Property UseNationality_Label As String
        Get
            Dim result As String = ""
            ' The label falls back to the "UseNationality" language entry, or "Use Nationality" if
            ' that entry is missing.
            If UserGetLabelDsc("UseNationality", result) = False Then result = XperiosLanguage.GetLanguageString("UseNationality", "Use Nationality")
            Return result
        End Get
    End Property

End Class
