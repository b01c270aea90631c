' Exposes configuration settings from the item model to a bound view, mostly as Boolean values
' that each come with a label, a tooltip and a visibility flag. Value getters read straight from
' ItemModel. Setters write through ChangePropertyValue, raise a change notification when it
' reports a change, and then report the old value to PropertyModified. Label, tooltip and
' visibility getters first ask the user-customisation hooks (UserGetLabelDsc, UserDefinedToolTip,
' UserCodeCheckVisibility) and fall back to XperiosLanguage strings or fixed rules only when no
' override applies. Every companion property uses the setting's own name as its lookup key.
Imports Tortenix.Xperios.Core

Partial Public Class ConfigurationViewModel

#Region " Properties "

    ''' <summary>
    ''' Resolves visibility in two stages. A Hide or Show from user code is final. Only Notspecified
    ''' falls through to the ViewMode rule. Unlike the other Visible properties in this group, this
    ''' one also reads the stored AllocatePaymentsOption value.
    ''' </summary>
    Public ReadOnly Property AllocatePaymentsOption_Visible() As Boolean
        Get
            ' The key passed here must match the property name exactly, because it is the key that
            ' user-defined visibility rules are matched against.
            Select Case UserCodeCheckVisibility("AllocatePaymentsOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user rule, the result depends on the current ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' In Normal view, a stored option of 0 hides the control and any other
                            ' value shows it. For example, a value of 1 returns True and a value
                            ' of 0 returns False.
                            If AllocatePaymentsOption = 0 Then Return False Else Return True
                        ' Any view mode other than Normal shows the control whatever the stored
                        ' option is, so it can be seen and changed even when it is 0.
                        Case Else : Return True

                    End Select
                    Return False

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Only a user-code Hide turns this off. Notspecified returns True without checking ViewMode or
    ''' AllocatePaymentsOption, so this can return True while AllocatePaymentsOption_Visible returns
    ''' False.
    ''' </summary>
    Public ReadOnly Property AllocatePaymentsOption_SharedPaymentSchedules_Visible() As Boolean
        Get
            ' The key differs from the parent's key, so user rules have to target this sub-option
            ' separately to hide it.
            Select Case UserCodeCheckVisibility("AllocatePaymentsOption_SharedPaymentSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Works the same as the shared-schedules flag: visible unless user code returns Hide. It does
    ''' not depend on the parent option's visibility or value.
    ''' </summary>
    Public ReadOnly Property AllocatePaymentsOption_IndividualPaymentSchedules_Visible() As Boolean
        Get
            ' This key is separate from the shared-schedules key, so each sub-option can be hidden
            ' on its own by user rules.
            Select Case UserCodeCheckVisibility("AllocatePaymentsOption_IndividualPaymentSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A tooltip set by the user takes priority. Otherwise the localized string under the
    ''' "_ToolTip" key is used, with the English text as the default passed to the lookup.
    ''' </summary>
    ReadOnly Property AllocatePaymentsOption_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AllocatePaymentsOption")
            ' In VB, comparing a string to "" is also True when the string is Nothing, so a
            ' missing override and an empty one both lead to the language fallback.
            If (result = "") Then
                result = XperiosLanguage.GetLanguageString("AllocatePaymentsOption_ToolTip", "Select how payments Scheduled Payments are allocated across outstanding invoices")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags the property with the name tblConfiguration and the setting's own name.
    ''' The string has to match the ItemModel member that the accessors below read and write.
    ''' </summary>
    <VSEditor("tblConfiguration", "AllowAddPupilsToPendingActivity")>
    Public Property AllowAddPupilsToPendingActivity() As Boolean
        Get
            ' In design mode the getter returns False before touching ItemModel, so a designer
            ' surface can bind without a loaded model.
            If Bootstrapper.IsDesignMode Then Return False
            ' With no model loaded the setting reads as False, so the view cannot tell an unloaded
            ' model from a stored False.
            If ItemModel Is Nothing Then Return False
            Return ItemModel.AllowAddPupilsToPendingActivity
        End Get
        Set(value As Boolean)
            ' When ItemModel is Nothing the assignment is dropped without error, and no change
            ' notification or modification record is produced.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, because
                ' PropertyModified needs the value from before the write.
                Dim prvValue As Boolean = ItemModel.AllowAddPupilsToPendingActivity
                ' Only a True result from ChangePropertyValue raises RaisePropertyChanged. The
                ' same property name is passed to both calls so that bindings on
                ' AllowAddPupilsToPendingActivity refresh.
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowAddPupilsToPendingActivity, value, "AllowAddPupilsToPendingActivity") Then Me.RaisePropertyChanged("AllowAddPupilsToPendingActivity")
                ' PropertyModified runs on every assignment, whatever ChangePropertyValue
                ' returned, and receives the captured previous value rather than the new one.
                PropertyModified(Of Boolean)("AllowAddPupilsToPendingActivity", prvValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label comes from user customisation when UserGetLabelDsc reports success. Otherwise it
    ''' is the localized string keyed by the bare property name, with the spaced English name as the
    ''' default.
    ''' </summary>
    ReadOnly Property AllowAddPupilsToPendingActivity_Label As String
        Get
            Dim result As String = ""
            ' The decision rests on the Boolean that UserGetLabelDsc returns, not on whether
            ' result is empty. So when the call reports success, result is returned as the call
            ' left it, even if that is empty. This differs from the tooltip getters, which treat
            ' an empty string as "no override".
            If (Not UserGetLabelDsc("AllowAddPupilsToPendingActivity", result)) Then result = XperiosLanguage.GetLanguageString("AllowAddPupilsToPendingActivity", "Allow Add Pupils To Pending Activity")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The nested ViewMode Select contains only Case Else. So when user code returns Notspecified,
    ''' the control is shown in every view mode, and only a user-code Hide can remove it.
    ''' </summary>
    Public ReadOnly Property AllowAddPupilsToPendingActivity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowAddPupilsToPendingActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Any ViewMode value, Normal included, reaches Case Else here.
                    Select Case ViewMode

                        Case Else : Return True

                    End Select
                    Return False

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' With no user tooltip, for example when UserDefinedToolTip returns "", the lookup key becomes
    ''' "AllowAddPupilsToPendingActivity_ToolTip".
    ''' </summary>
    ReadOnly Property AllowAddPupilsToPendingActivity_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AllowAddPupilsToPendingActivity")
            If (result = "") Then
                result = XperiosLanguage.GetLanguageString("AllowAddPupilsToPendingActivity_ToolTip", "Enter Allow Add Pupils To Pending Activity")
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' The name in the attribute and the property name are the same string, and the setter passes
    ''' that string to ChangePropertyValue, RaisePropertyChanged and PropertyModified alike.
    ''' </summary>
    <VSEditor("tblConfiguration", "AllowCreditReallocation")>
    Public Property AllowCreditReallocation() As Boolean
        Get
            ' The design-mode check runs before the null check, so designers get False even if a
            ' model happens to exist.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return False
            Return ItemModel.AllowCreditReallocation
        End Get
        Set(value As Boolean)
            ' Assignments made before ItemModel is set are lost. They are not queued for a later
            ' model.
            If ItemModel IsNot Nothing Then
                ' Snapshot of the stored value, taken before the write, for the modification
                ' record below.
                Dim prvValue As Boolean = ItemModel.AllowCreditReallocation
                ' RaisePropertyChanged is called only when ChangePropertyValue returns True.
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowCreditReallocation, value, "AllowCreditReallocation") Then Me.RaisePropertyChanged("AllowCreditReallocation")
                ' Always called when a model exists. It receives the snapshot taken before
                ' ChangePropertyValue ran.
                PropertyModified(Of Boolean)("AllowCreditReallocation", prvValue, True)
            End If
        End Set
    End Property

    ReadOnly Property AllowCreditReallocation_Label As String
        Get
            Dim result As String = ""
            ' The default text "Allow Credit Reallocation" applies only if UserGetLabelDsc returns
            ' False and the language store has nothing better for the key.
            If (Not UserGetLabelDsc("AllowCreditReallocation", result)) Then result = XperiosLanguage.GetLanguageString("AllowCreditReallocation", "Allow Credit Reallocation")
            Return result
        End Get
    End Property

    Public ReadOnly Property AllowCreditReallocation_Visible() As Boolean
        Get
            ' A Show or Hide returned for "AllowCreditReallocation" overrides everything.
            ' Notspecified falls through to the Select on ViewMode below.
            Select Case UserCodeCheckVisibility("AllowCreditReallocation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Only Case Else is present, so Notspecified gives True in every view mode.
                    Select Case ViewMode

                        Case Else : Return True

                    End Select
                    Return False

            End Select
            Return False
        End Get
    End Property

    ReadOnly Property AllowCreditReallocation_ToolTip As String
        Get
            ' The user tooltip is used unless it is empty or Nothing.
            Dim result As String = UserDefinedToolTip("AllowCreditReallocation")
            If (result = "") Then
                result = XperiosLanguage.GetLanguageString("AllowCreditReallocation_ToolTip", "Enter Allow Credit Reallocation")
            End If

            Return result
        End Get
    End Property

    <VSEditor("tblConfiguration", "AllowIndividuals")>
    Public Property AllowIndividuals() As Boolean
        Get
            ' Returns False in design mode without reading ItemModel.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return False
            Return ItemModel.AllowIndividuals
        End Get
        Set(value As Boolean)
            ' Writes are ignored without a model, matching the getter, which reports False in that
            ' case.
            If ItemModel IsNot Nothing Then
                Dim prvValue As Boolean = ItemModel.AllowIndividuals
                ' Notifies listeners of AllowIndividuals only when ChangePropertyValue returns
                ' True.
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowIndividuals, value, "AllowIndividuals") Then Me.RaisePropertyChanged("AllowIndividuals")
                ' PropertyModified is called on each assignment with the captured previous value.
                PropertyModified(Of Boolean)("AllowIndividuals", prvValue, True)
            End If
        End Set
    End Property

    ReadOnly Property AllowIndividuals_Label As String
        Get
            Dim result As String = ""
            ' Fallback to the language string keyed "AllowIndividuals" when UserGetLabelDsc
            ' returns False.
            If (Not UserGetLabelDsc("AllowIndividuals", result)) Then result = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            Return result
        End Get
    End Property

    Public ReadOnly Property AllowIndividuals_Visible() As Boolean
        Get
            ' Returns False only for a user-code Hide. Show and Notspecified both return True.
            Select Case UserCodeCheckVisibility("AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case Else : Return True

                    End Select
                    Return False

            End Select
            Return False
        End Get
    End Property

    ReadOnly Property AllowIndividuals_ToolTip As String
        Get
            ' The tooltip falls back when the user override is "" or Nothing.
            Dim result As String = UserDefinedToolTip("AllowIndividuals")
            If (result = "") Then
                result = XperiosLanguage.GetLanguageString("AllowIndividuals_ToolTip", "Enter Allow Individuals")
            End If

            Return result
        End Get
    End Property

    <VSEditor("tblConfiguration", "AllowNotCurrentlyAtSchool")>
    Public Property AllowNotCurrentlyAtSchool() As Boolean
        Get
            ' In design mode this returns False without reading the model.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return False
            Return ItemModel.AllowNotCurrentlyAtSchool
        End Get
        Set(value As Boolean)
            ' Assignments are dropped while ItemModel is Nothing.
            If ItemModel IsNot Nothing Then
                Dim prvValue As Boolean = ItemModel.AllowNotCurrentlyAtSchool
                ' Only a True result from ChangePropertyValue raises the change notification for
                ' AllowNotCurrentlyAtSchool.
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowNotCurrentlyAtSchool, value, "AllowNotCurrentlyAtSchool") Then Me.RaisePropertyChanged("AllowNotCurrentlyAtSchool")
                ' The old value captured above is passed on even when ChangePropertyValue returned
                ' False.
                PropertyModified(Of Boolean)("AllowNotCurrentlyAtSchool", prvValue, True)
            End If
        End Set
    End Property

    ReadOnly Property AllowNotCurrentlyAtSchool_Label As String
        Get
            Dim result As String = ""
            ' A successful UserGetLabelDsc call wins, even if it produced an empty label.
            If (Not UserGetLabelDsc("AllowNotCurrentlyAtSchool", result)) Then result = XperiosLanguage.GetLanguageString("AllowNotCurrentlyAtSchool", "Allow Not Currently At School")
            Return result
        End Get
    End Property

    Public ReadOnly Property AllowNotCurrentlyAtSchool_Visible() As Boolean
        Get
            ' Visible unless user code returns Hide, because the ViewMode branch below always
            ' returns True.
            Select Case UserCodeCheckVisibility("AllowNotCurrentlyAtSchool")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case Else : Return True

                    End Select
                    Return False

            End Select
            Return False
        End Get
    End Property

    ReadOnly Property AllowNotCurrentlyAtSchool_ToolTip As String
        Get
            ' Treats a user tooltip of "" the same as no tooltip.
            Dim result As String = UserDefinedToolTip("AllowNotCurrentlyAtSchool")
            If (result = "") Then
                result = XperiosLanguage.GetLanguageString("AllowNotCurrentlyAtSchool_ToolTip", "Enter Allow Not Currently At School")
            End If

            Return result
        End Get
    End Property

    <VSEditor("tblConfiguration", "AllowOrganisations")>
    Public Property AllowOrganisations() As Boolean
        Get
            ' Returns False in design mode or while no model is loaded.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return False
            Return ItemModel.AllowOrganisations
        End Get
        Set(value As Boolean)
            ' No model means no write and no notification.
            If ItemModel IsNot Nothing Then
                Dim prvValue As Boolean = ItemModel.AllowOrganisations
                ' A True result from ChangePropertyValue is what triggers the change notification
                ' for AllowOrganisations.
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowOrganisations, value, "AllowOrganisations") Then Me.RaisePropertyChanged("AllowOrganisations")
                ' The old value reaches PropertyModified even when ChangePropertyValue returned
                ' False.
                PropertyModified(Of Boolean)("AllowOrganisations", prvValue, True)
            End If
        End Set
    End Property

    ReadOnly Property AllowOrganisations_Label As String
        Get
            Dim result As String = ""
            ' The fallback key is the bare property name, which is also the English default with
            ' spaces added.
            If (Not UserGetLabelDsc("AllowOrganisations", result)) Then result = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            Return result
        End Get
    End Property

    Public ReadOnly Property AllowOrganisations_Visible() As Boolean
        Get
            ' With Notspecified, every ViewMode, including Normal, leads to True.
            Select Case UserCodeCheckVisibility("AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case Else : Return True

                    End Select
                    Return False

            End Select
            Return False
        End Get
    End Property

    ReadOnly Property AllowOrganisations_ToolTip As String
        Get
            ' An empty user tooltip falls back to the "AllowOrganisations_ToolTip" language key.
            Dim result As String = UserDefinedToolTip("AllowOrganisations")
            If (result = "") Then
                result = XperiosLanguage.GetLanguageString("AllowOrganisations_ToolTip", "Enter Allow Organisations")
            End If

            Return result
        End Get
    End Property

    <VSEditor("tblConfiguration", "AllowSchoolConnections")>
    Public Property AllowSchoolConnections() As Boolean
        Get
            ' Design mode reads as False before the model is checked.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return False
            Return ItemModel.AllowSchoolConnections
        End Get
        Set(value As Boolean)
            ' Assignments are silently ignored while ItemModel is Nothing.
            If ItemModel IsNot Nothing Then
                Dim prvValue As Boolean = ItemModel.AllowSchoolConnections
                ' The change notification fires only on a True result from ChangePropertyValue.
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowSchoolConnections, value, "AllowSchoolConnections") Then Me.RaisePropertyChanged("AllowSchoolConnections")
                ' Records the assignment with the value captured before the write.
                PropertyModified(Of Boolean)("AllowSchoolConnections", prvValue, True)
            End If
        End Set
    End Property

    ReadOnly Property AllowSchoolConnections_Label As String
        Get
            Dim result As String = ""
            ' The language lookup runs only when UserGetLabelDsc returns False.
            If (Not UserGetLabelDsc("AllowSchoolConnections", result)) Then result = XperiosLanguage.GetLanguageString("AllowSchoolConnections", "Allow School Connections")
            Return result
        End Get
    End Property

    Public ReadOnly Property AllowSchoolConnections_Visible() As Boolean
        Get
            ' Only a user-code Hide hides this setting. Notspecified shows it in all view modes.
            Select Case UserCodeCheckVisibility("AllowSchoolConnections")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case Else : Return True

                    End Select
                    Return False

            End Select
            Return False
        End Get
    End Property

    ReadOnly Property AllowSchoolConnections_ToolTip As String
        Get
            ' The localized tooltip is used when the user override is "" or Nothing.
            Dim result As String = UserDefinedToolTip("AllowSchoolConnections")
            If (result = "") Then
                result = XperiosLanguage.GetLanguageString("AllowSchoolConnections_ToolTip", "Enter Allow School Connections")
            End If

            Return result
        End Get
    End Property

    <VSEditor("tblConfiguration", "AllowTeachersAmendQualifications")>
    Public Property AllowTeachersAmendQualifications() As Boolean
        Get
            ' Returns False in design mode without reading the model.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return False
            Return ItemModel.AllowTeachersAmendQualifications
        End Get
        Set(value As Boolean)
            ' No model means the value is discarded.
            If ItemModel IsNot Nothing Then
                Dim prvValue As Boolean = ItemModel.AllowTeachersAmendQualifications
                ' The same name string appears three times in this call and the next; all must
                ' match for the notification to reach the binding.
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowTeachersAmendQualifications, value, "AllowTeachersAmendQualifications") Then Me.RaisePropertyChanged("AllowTeachersAmendQualifications")
                ' Reported on every assignment, using the value from before the write.
                PropertyModified(Of Boolean)("AllowTeachersAmendQualifications", prvValue, True)
            End If
        End Set
    End Property

    ReadOnly Property AllowTeachersAmendQualifications_Label As String
        Get
            Dim result As String = ""
            ' A user label, once UserGetLabelDsc reports success, replaces the default "Allow
            ' Teachers Amend Qualifications".
            If (Not UserGetLabelDsc("AllowTeachersAmendQualifications", result)) Then result = XperiosLanguage.GetLanguageString("AllowTeachersAmendQualifications", "Allow Teachers Amend Qualifications")
            Return result
        End Get
    End Property

    Public ReadOnly Property AllowTeachersAmendQualifications_Visible() As Boolean
        Get
            ' Hide is the only outcome that returns False.
            Select Case UserCodeCheckVisibility("AllowTeachersAmendQualifications")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case Else : Return True

                    End Select
                    Return False

            End Select
            Return False
        End Get
    End Property

    ReadOnly Property AllowTeachersAmendQualifications_ToolTip As String
        Get
            ' An override of "" counts as absent.
            Dim result As String = UserDefinedToolTip("AllowTeachersAmendQualifications")
            If (result = "") Then
                result = XperiosLanguage.GetLanguageString("AllowTeachersAmendQualifications_ToolTip", "Enter Allow Teachers Amend Qualifications")
            End If

            Return result
        End Get
    End Property

    <VSEditor("tblConfiguration", "AllowTeachersToAddRemoveStock")>
    Public Property AllowTeachersToAddRemoveStock() As Boolean
        Get
            ' Design mode and a missing model both yield False.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return False
            Return ItemModel.AllowTeachersToAddRemoveStock
        End Get
        Set(value As Boolean)
            ' The write is skipped entirely when ItemModel is Nothing.
            If ItemModel IsNot Nothing Then
                Dim prvValue As Boolean = ItemModel.AllowTeachersToAddRemoveStock
                ' The change notification fires only when ChangePropertyValue returns True.
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowTeachersToAddRemoveStock, value, "AllowTeachersToAddRemoveStock") Then Me.RaisePropertyChanged("AllowTeachersToAddRemoveStock")
                ' The captured prior value goes to PropertyModified whatever ChangePropertyValue
                ' returned.
                PropertyModified(Of Boolean)("AllowTeachersToAddRemoveStock", prvValue, True)
            End If
        End Set
    End Property

    ReadOnly Property AllowTeachersToAddRemoveStock_Label As String
        Get
            Dim result As String = ""
            ' The fallback key is "AllowTeachersToAddRemoveStock", and the English text is the
            ' default passed with it.
            If (Not UserGetLabelDsc("AllowTeachersToAddRemoveStock", result)) Then result = XperiosLanguage.GetLanguageString("AllowTeachersToAddRemoveStock", "Allow Teachers To Add Remove Stock")
            Return result
        End Get
    End Property

    Public ReadOnly Property AllowTeachersToAddRemoveStock_Visible() As Boolean
        Get
            ' With Notspecified, the ViewMode Select below always returns True.
            Select Case UserCodeCheckVisibility("AllowTeachersToAddRemoveStock")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case Else : Return True

                    End Select
                    Return False

            End Select
            Return False
        End Get
    End Property

    ReadOnly Property AllowTeachersToAddRemoveStock_ToolTip As String
        Get
            ' A user-defined tooltip is used unless it is empty.
            Dim result As String = UserDefinedToolTip("AllowTeachersToAddRemoveStock")
            If (result = "") Then
                result = XperiosLanguage.GetLanguageString("AllowTeachersToAddRemoveStock_ToolTip", "Enter Allow Teachers To Add Remove Stock")
            End If

            Return result
        End Get
    End Property

    <VSEditor("tblConfiguration", "AllowTeachersToAlterScheduleDurations")>
    Public Property AllowTeachersToAlterScheduleDurations() As Boolean
        Get
            ' Designers see False without touching the model.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return False
            Return ItemModel.AllowTeachersToAlterScheduleDurations
        End Get
        Set(value As Boolean)
            ' Ignored when no model is loaded.
            If ItemModel IsNot Nothing Then
                Dim prvValue As Boolean = ItemModel.AllowTeachersToAlterScheduleDurations
                ' Raises a change notification only on a True result from ChangePropertyValue.
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowTeachersToAlterScheduleDurations, value, "AllowTeachersToAlterScheduleDurations") Then Me.RaisePropertyChanged("AllowTeachersToAlterScheduleDurations")
                ' Receives the old value captured before the write.
                PropertyModified(Of Boolean)("AllowTeachersToAlterScheduleDurations", prvValue, True)
            End If
        End Set
    End Property

    ReadOnly Property AllowTeachersToAlterScheduleDurations_Label As String
        Get
            Dim result As String = ""
            ' The language store is consulted only when UserGetLabelDsc returns False.
            If (Not UserGetLabelDsc("AllowTeachersToAlterScheduleDurations", result)) Then result = XperiosLanguage.GetLanguageString("AllowTeachersToAlterScheduleDurations", "Allow Teachers To Alter Schedule Durations")
            Return result
        End Get
    End Property

    Public ReadOnly Property AllowTeachersToAlterScheduleDurations_Visible() As Boolean
        Get
            ' The setting stays visible unless user code returns Hide.
            Select Case UserCodeCheckVisibility("AllowTeachersToAlterScheduleDurations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case Else : Return True

                    End Select
                    Return False

            End Select
            Return False
        End Get
    End Property

    ReadOnly Property AllowTeachersToAlterScheduleDurations_ToolTip As String
        Get
            ' A tooltip of "" or Nothing falls back to the "_ToolTip" language key.
            Dim result As String = UserDefinedToolTip("AllowTeachersToAlterScheduleDurations")
            If (result = "") Then
                result = XperiosLanguage.GetLanguageString("AllowTeachersToAlterScheduleDurations_ToolTip", "Enter Allow Teachers To Alter Schedule Durations")
            End If

            Return result
        End Get
    End Property

    <VSEditor("tblConfiguration", "AllowTeachersToAlterScheduleTimes")>
    Public Property AllowTeachersToAlterScheduleTimes() As Boolean
        Get
            ' Returns False in design mode or without a model.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return False
            Return ItemModel.AllowTeachersToAlterScheduleTimes
        End Get
        Set(value As Boolean)
            ' Assignments made before the model exists are not kept.
            If ItemModel IsNot Nothing Then
                Dim prvValue As Boolean = ItemModel.AllowTeachersToAlterScheduleTimes
                ' Listeners hear about AllowTeachersToAlterScheduleTimes only if
                ' ChangePropertyValue returns True.
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowTeachersToAlterScheduleTimes, value, "AllowTeachersToAlterScheduleTimes") Then Me.RaisePropertyChanged("AllowTeachersToAlterScheduleTimes")
                ' Called with the value captured before the write.
                PropertyModified(Of Boolean)("AllowTeachersToAlterScheduleTimes", prvValue, True)
            End If
        End Set
    End Property

    ReadOnly Property AllowTeachersToAlterScheduleTimes_Label As String
        Get
            Dim result As String = ""
            ' The label from UserGetLabelDsc wins whenever that call returns True.
            If (Not UserGetLabelDsc("AllowTeachersToAlterScheduleTimes", result)) Then result = XperiosLanguage.GetLanguageString("AllowTeachersToAlterScheduleTimes", "Allow Teachers To Alter Schedule Times")
            Return result
        End Get
    End Property

    Public ReadOnly Property AllowTeachersToAlterScheduleTimes_Visible() As Boolean
        Get
            ' Only Hide from user code gives False. ViewMode never does here.
            Select Case UserCodeCheckVisibility("AllowTeachersToAlterScheduleTimes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case Else : Return True

                    End Select
                    Return False

            End Select
            Return False
        End Get
    End Property

    ReadOnly Property AllowTeachersToAlterScheduleTimes_ToolTip As String
        Get
            ' Empty user tooltips fall through to the localized one.
            Dim result As String = UserDefinedToolTip("AllowTeachersToAlterScheduleTimes")
            If (result = "") Then
                result = XperiosLanguage.GetLanguageString("AllowTeachersToAlterScheduleTimes_ToolTip", "Enter Allow Teachers To Alter Schedule Times")
            End If

            Return result
        End Get
    End Property

    <VSEditor("tblConfiguration", "AllowTeachersToCancelApplications")>
    Public Property AllowTeachersToCancelApplications() As Boolean
        Get
            ' Design mode and a missing model both read as False.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return False
            Return ItemModel.AllowTeachersToCancelApplications
        End Get
        Set(value As Boolean)
            ' A missing model makes this a no-op.
            If ItemModel IsNot Nothing Then
                Dim prvValue As Boolean = ItemModel.AllowTeachersToCancelApplications
                ' The change notification depends only on the result of ChangePropertyValue.
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowTeachersToCancelApplications, value, "AllowTeachersToCancelApplications") Then Me.RaisePropertyChanged("AllowTeachersToCancelApplications")
                ' The prior value is reported on every assignment.
                PropertyModified(Of Boolean)("AllowTeachersToCancelApplications", prvValue, True)
            End If
        End Set
    End Property

    ReadOnly Property AllowTeachersToCancelApplications_Label As String
        Get
            Dim result As String = ""
            ' The default English label is used only if UserGetLabelDsc fails and the language
            ' store has no entry.
            If (Not UserGetLabelDsc("AllowTeachersToCancelApplications", result)) Then result = XperiosLanguage.GetLanguageString("AllowTeachersToCancelApplications", "Allow Teachers To Cancel Applications")
            Return result
        End Get
    End Property

    Public ReadOnly Property AllowTeachersToCancelApplications_Visible() As Boolean
        Get
            ' With Notspecified, every ViewMode gives True.
            Select Case UserCodeCheckVisibility("AllowTeachersToCancelApplications")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case Else : Return True

                    End Select
                    Return False

            End Select
            Return False
        End Get
    End Property

    ReadOnly Property AllowTeachersToCancelApplications_ToolTip As String
        Get
            ' An empty user tooltip falls back to the "AllowTeachersToCancelApplications_ToolTip"
            ' language key.
            Dim result As String = UserDefinedToolTip("AllowTeachersToCancelApplications")
            If (result = "") Then
                result = XperiosLanguage.GetLanguageString("AllowTeachersToCancelApplications_ToolTip", "Enter Allow Teachers To Cancel Applications")
            End If

            Return result
        End Get
    End Property

    <VSEditor("tblConfiguration", "AllowTeachersToCreateActivities")>
    Public Property AllowTeachersToCreateActivities() As Boolean
        Get
            ' Returns False in design mode or while ItemModel is Nothing.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return False
            Return ItemModel.AllowTeachersToCreateActivities
        End Get
        Set(value As Boolean)
            ' The assignment is discarded without a model.
            If ItemModel IsNot Nothing Then
                Dim prvValue As Boolean = ItemModel.AllowTeachersToCreateActivities
                ' Raises the change notification for AllowTeachersToCreateActivities only when
                ' ChangePropertyValue returns True.
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowTeachersToCreateActivities, value, "AllowTeachersToCreateActivities") Then Me.RaisePropertyChanged("AllowTeachersToCreateActivities")
                ' Reports the value captured before the write, whether or not ChangePropertyValue
                ' returned True.
                PropertyModified(Of Boolean)("AllowTeachersToCreateActivities", prvValue, True)
            End If
        End Set
    End Property

    ReadOnly Property AllowTeachersToCreateActivities_Label As String
        Get
            Dim result As String = ""
            ' Falls back to the language string only when UserGetLabelDsc returns False.
            If (Not UserGetLabelDsc("AllowTeachersToCreateActivities", result)) Then result = XperiosLanguage.GetLanguageString("AllowTeachersToCreateActivities", "Allow Teachers To Create Activities")
            Return result
        End Get
    End Property

    Public ReadOnly Property AllowTeachersToCreateActivities_Visible() As Boolean
        Get
            ' Visible in every view mode unless user code returns Hide.
            Select Case UserCodeCheckVisibility("AllowTeachersToCreateActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case Else : Return True

                    End Select
                    Return False

            End Select
            Return False
        End Get
    End Property

    ReadOnly Property AllowTeachersToCreateActivities_ToolTip As String
        Get
            ' A user tooltip is used when it is non-empty. Otherwise the localized tooltip is
            ' returned.
            Dim result As String = UserDefinedToolTip("AllowTeachersToCreateActivities")
            If (result = "") Then
                result = XperiosLanguage.GetLanguageString("AllowTeachersToCreateActivities_ToolTip", "Enter Allow Teachers To Create Activities")
            End If

            Return result
        End Get
    End Property

#End Region

End Class
