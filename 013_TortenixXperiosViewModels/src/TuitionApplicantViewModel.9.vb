' Exposes columns of the activity-plan lookup record held in ActivityPlan_ActivityPlanLK as
' read-only view-model properties, so bindings can show activity, ledger, VAT, service-type and
' debtor details next to the applicant. Most columns come as a triple: a value getter, a _Label
' getter and a _Visible getter, all keyed by the same "ActivityPlan_<Column>" string. Value
' getters return fixed placeholders in design mode; at run time they read the lookup, which yields
' a default or Nothing when the lookup is missing. Label getters prefer a user-supplied caption
' over a language string. Visible getters apply a user override first, then fall back to ViewMode,
' where List view can hide empty values.
Imports Tortenix.Xperios.Core

Partial Public Class TuitionApplicantViewModel

#Region "ActivityPlan_LK"

    ''' <summary>
    ''' Visibility for the end date is decided in three layers: the user-code override wins, and
    ''' when none is given, List view shows the column only when ActivityPlan_EndDate has a value,
    ''' while every other view mode shows it. For example, Notspecified in List view with EndDate
    ''' Nothing gives False, but the same record in any non-List mode gives True.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_EndDate_Visible As Boolean
        Get
            ' The string passed here is the lookup key for the user override, so it must match the
            ' property name exactly; renaming the property without changing this string silently
            ' drops any configured override.
            Select Case UserCodeCheckVisibility("ActivityPlan_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' In List view an empty date would only add a blank column, so the
                            ' column is hidden whenever the value is Nothing.
                            If ActivityPlan_EndDate IsNot Nothing Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select

                ' Any result other than the three named members hides the column, so an unexpected
                ' override value errs towards hiding.
                Case Else
                    Return False
            End Select
        End Get
    End Property


#Region "ActivityPlan_Activity"

    ''' <summary>
    ''' The VSEditor arguments name the source table and column for this value,
    ''' tblActivityPlan.Activity.
    ''' </summary>
    <VSEditor("tblActivityPlan", "Activity")>
    Public ReadOnly Property ActivityPlan_Activity As Guid
        Get
            ' In the designer the lookup is not read at all; a fixed placeholder Guid is returned
            ' so bound controls have something to render.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The lookup is read once into a local, so the null check and the member read below
            ' act on the same instance even if ActivityPlan_ActivityPlanLK would return something
            ' different on a second call.
            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' In VB, assigning to the property's own name inside Get sets its return value rather
            ' than calling the getter again. LKmodel?.Activity gives a nullable Guid that is
            ' Nothing when the lookup is missing, and If() turns that into Guid.Empty, because
            ' this property is a non-nullable Guid.
            ActivityPlan_Activity = If(LKmodel?.Activity, Guid.Empty)
        End Get
    End Property

    ''' <summary>
    ''' Captions come from two sources: a user-code label for the key "ActivityPlan_Activity" if one
    ''' exists, otherwise the language string "Activity" with "Activity" as its default text.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Activity_Label As String
        Get
            Dim value As String = ""
            ' UserGetLabelDsc fills value by reference and returns True when it supplied a
            ' caption; only on False is the language lookup used, so an override always beats the
            ' translation.
            If UserGetLabelDsc("ActivityPlan_Activity", value) = False Then
                value = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Because the value is a non-nullable Guid it can never be Nothing, so both ViewMode branches
    ''' return True; without an override the column is always shown, even when it holds Guid.Empty.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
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

#Region "ActivityPlan_GroupID"

    ''' <summary>
    ''' Unlike ActivityPlan_Activity, this value is nullable, so a missing group and a missing
    ''' lookup both surface as Nothing rather than as an empty Guid.
    ''' </summary>
    <VSEditor("tblActivityPlan", "GroupID")>
    Public ReadOnly Property ActivityPlan_GroupID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' The null-conditional read yields Nothing either when the lookup itself is Nothing or
            ' when its GroupID is Nothing; callers cannot tell these two cases apart.
            ActivityPlan_GroupID = LKmodel?.GroupID
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_GroupID_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_GroupID", value) = False Then
                ' The default caption "Group ID" is used only when neither a user label nor a
                ' translation for "GroupID" overrides it.
                value = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' This check calls the ActivityPlan_GroupID getter, which reads the
                            ' lookup again. Example: in List view a plan with no group gives
                            ' Nothing here, so the column is hidden; in Detail or any other mode
                            ' it stays visible.
                            If ActivityPlan_GroupID IsNot Nothing Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlan_Audition"

    ''' <summary>
    ''' The audition reference is nullable and taken from tblActivityPlan.Audition.
    ''' </summary>
    <VSEditor("tblActivityPlan", "Audition")>
    Public ReadOnly Property ActivityPlan_Audition As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' Nothing when there is no lookup record or the record has no audition.
            ActivityPlan_Audition = LKmodel?.Audition
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Audition_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_Audition", value) = False Then
                value = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' An empty audition hides the column in List view only; other modes
                            ' keep it so the field can still be seen empty.
                            If ActivityPlan_Audition IsNot Nothing Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlan_EventID"

    ''' <summary>
    ''' The event reference is nullable and taken from tblActivityPlan.EventID.
    ''' </summary>
    <VSEditor("tblActivityPlan", "EventID")>
    Public ReadOnly Property ActivityPlan_EventID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' No default is substituted here, so Nothing reaches the binding and the List-view
            ' visibility check below.
            ActivityPlan_EventID = LKmodel?.EventID
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_EventID_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_EventID", value) = False Then
                value = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' With no event on the plan the List column is suppressed, following
                            ' the same rule as the other nullable Guid columns.
                            If ActivityPlan_EventID IsNot Nothing Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlan_ExamSession"

    ''' <summary>
    ''' The exam session reference is nullable and taken from tblActivityPlan.ExamSession.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ExamSession")>
    Public ReadOnly Property ActivityPlan_ExamSession As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' A missing lookup and a plan without an exam session both give Nothing.
            ActivityPlan_ExamSession = LKmodel?.ExamSession
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ExamSession_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_ExamSession", value) = False Then
                value = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' In List view a Nothing exam session hides the column; in every other
                            ' mode the column stays shown.
                            If ActivityPlan_ExamSession IsNot Nothing Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlan_LinkedToTerms"

    ''' <summary>
    ''' The flag is a plain Boolean, so the design-mode placeholder is False rather than a Guid.
    ''' </summary>
    <VSEditor("tblActivityPlan", "LinkedToTerms")>
    Public ReadOnly Property ActivityPlan_LinkedToTerms As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' If() maps a missing lookup to False, so a plan whose flag is False and an applicant
            ' with no plan look the same to a caller.
            ActivityPlan_LinkedToTerms = If(LKmodel?.LinkedToTerms, False)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_LinkedToTerms_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_LinkedToTerms", value) = False Then
                value = XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_LinkedToTerms_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_LinkedToTerms")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A non-nullable Boolean always has a value to show, so both ViewMode branches
                    ' return True when no override is set.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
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

#Region "ActivityPlan_IgnoreBankHolidays"

    ''' <summary>
    ''' Another plain Boolean flag from tblActivityPlan, with False as its design-time value.
    ''' </summary>
    <VSEditor("tblActivityPlan", "IgnoreBankHolidays")>
    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' A missing lookup reads as False, meaning bank holidays are not ignored by default.
            ActivityPlan_IgnoreBankHolidays = If(LKmodel?.IgnoreBankHolidays, False)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_IgnoreBankHolidays", value) = False Then
                value = XperiosLanguage.GetLanguageString("IgnoreBankHolidays", "Ignore Bank Holidays")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_IgnoreBankHolidays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Always visible without an override, since False is a meaningful
                            ' value to display.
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

#Region "ActivityPlan_LedgerCode"

    ''' <summary>
    ''' The ledger code is a non-nullable Guid, so absence has to be expressed as Guid.Empty.
    ''' </summary>
    <VSEditor("tblActivityPlan", "LedgerCode")>
    Public ReadOnly Property ActivityPlan_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' When ActivityPlan_ActivityPlanLK is Nothing the result is Guid.Empty; for example,
            ' an applicant without a plan shows Guid.Empty here rather than Nothing.
            ActivityPlan_LedgerCode = If(LKmodel?.LedgerCode, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_LedgerCode_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_LedgerCode", value) = False Then
                value = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Since Guid.Empty is never Nothing, the List branch cannot test for
                            ' emptiness the way the nullable columns do, and simply shows the
                            ' column.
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

#Region "ActivityPlan_VATCode"

    ''' <summary>
    ''' Unlike the ledger code, the VAT code is nullable, so a missing value stays Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "VATCode")>
    Public ReadOnly Property ActivityPlan_VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' Nothing is passed through unchanged, which the visibility check below relies on.
            ActivityPlan_VATCode = LKmodel?.VATCode
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_VATCode_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_VATCode", value) = False Then
                ' The default text here is the key itself, so the caption reads "VATCode" unless a
                ' user label or translation replaces it.
                value = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' In List view a plan without a VAT code hides the column; any other
                            ' mode keeps it.
                            If ActivityPlan_VATCode IsNot Nothing Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlan_ActivityDsc"

    ''' <summary>
    ''' This description comes from tblActivity, not tblActivityPlan, and the editor attribute
    ''' limits it to 100 characters.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ActivityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The bracketed design-time text makes it obvious in the designer which field is
                ' bound.
                Return "(ActivityDsc Value)"
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' A missing lookup leaves the description as Nothing; no empty-string default is
            ' applied.
            ActivityPlan_ActivityDsc = LKmodel?.ActivityDsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityDsc_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_ActivityDsc", value) = False Then
                ' The default caption "Activity" is the same one ActivityPlan_Activity_Label uses,
                ' so the Guid column and this description share a caption unless one of them is
                ' overridden.
                value = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' VB's = on strings treats Nothing as equal to "", so this one test
                            ' covers both a missing lookup and an empty description. Example:
                            ' LKmodel Nothing gives ActivityDsc Nothing, the comparison is True,
                            ' and the List column is hidden.
                            If Me.ActivityPlan_ActivityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlan_ActivityGroupDsc"

    ''' <summary>
    ''' The group description is read from tblActivityGroup, limited to 30 characters.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityGroupDsc Value)"
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' Nothing when there is no lookup record.
            ActivityPlan_ActivityGroupDsc = LKmodel?.ActivityGroupDsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_ActivityGroupDsc", value) = False Then
                value = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Nothing and "" both count as empty here, so a plan whose activity
                            ' has no group is hidden in List view.
                            If Me.ActivityPlan_ActivityGroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlan_ServiceTypeDsc"

    ''' <summary>
    ''' The service type description is read from tblServiceType, limited to 100 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' Passed through as stored; a missing lookup gives Nothing.
            ActivityPlan_ServiceTypeDsc = LKmodel?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_ServiceTypeDsc", value) = False Then
                value = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Hidden in List view when the description is Nothing or ""; shown in
                            ' all other view modes.
                            If Me.ActivityPlan_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlan_ServiceTypeCategory"

    ''' <summary>
    ''' A nullable Byte category from tblServiceType; the designer gets the fixed value 1 as a
    ''' placeholder.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory As Byte?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CByte(1)
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' Nothing when the lookup or its category is missing.
            ActivityPlan_ServiceTypeCategory = LKmodel?.ServiceTypeCategory
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_ServiceTypeCategory", value) = False Then
                value = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Although this value is nullable, both branches return True, so unlike the
                    ' nullable Guid columns it stays visible in List view even when it is Nothing.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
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

#End Region

#Region "Debtor LK fields"

#Region "ActivityPlan_DebtorIndividual"

    ''' <summary>
    ''' The debtor flag comes from tblContact and is a nullable Boolean, so it has three states:
    ''' True, False and Nothing.
    ''' </summary>
    <VSEditor("tblContact", "DebtorIndividual")>
    Public ReadOnly Property ActivityPlan_DebtorIndividual As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' A missing lookup gives Nothing here, not False, so callers can tell "no debtor data"
            ' apart from "not an individual".
            ActivityPlan_DebtorIndividual = LKmodel?.DebtorIndividual
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorIndividual_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorIndividual", value) = False Then
                value = XperiosLanguage.GetLanguageString("DebtorIndividual", "Debtor Individual")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorIndividual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorIndividual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without an override the flag is always shown, including when it is Nothing.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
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

#Region "ActivityPlan_DebtorFirstName"

    ''' <summary>
    ''' Debtor first name from tblContact, limited to 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' Nothing when there is no lookup record.
            ActivityPlan_DebtorFirstName = LKmodel?.DebtorFirstName
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorFirstName_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorFirstName", value) = False Then
                value = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' An unset first name, whether Nothing or "", hides the List column.
                            If Me.ActivityPlan_DebtorFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlan_DebtorLastName"

    ''' <summary>
    ''' Debtor last name from tblContact, limited to 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' Passed through without a default, so Nothing reaches the binding.
            ActivityPlan_DebtorLastName = LKmodel?.DebtorLastName
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLastName_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorLastName", value) = False Then
                value = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Uses the same empty test as the first name, so the two columns are
                            ' hidden independently of each other.
                            If Me.ActivityPlan_DebtorLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlan_DebtorContactName"

    ''' <summary>
    ''' Debtor contact name from tblContact, limited to 100 characters.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' Nothing when the lookup is missing.
            ActivityPlan_DebtorContactName = LKmodel?.DebtorContactName
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorContactName_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorContactName", value) = False Then
                value = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' The List column appears only when a contact name is present.
                            If Me.ActivityPlan_DebtorContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlan_DebtorAddressLine1"

    ''' <summary>
    ''' First debtor address line from tblContact, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "DebtorAddressLine1", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' Nothing when the lookup is missing.
            ActivityPlan_DebtorAddressLine1 = LKmodel?.DebtorAddressLine1
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorAddressLine1", value) = False Then
                value = XperiosLanguage.GetLanguageString("DebtorAddressLine1", "Debtor Address Line 1")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorAddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' An empty first address line hides the List column; other view modes
                            ' still show it.
                            If Me.ActivityPlan_DebtorAddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlan_DebtorAddressLin2"

    ''' <summary>
    ''' The member, its table column and its override key all use the spelling "DebtorAddressLin2",
    ''' so any rename has to keep the attribute, the lookup member and both key strings in step.
    ''' </summary>
    <VSEditor("tblContact", "DebtorAddressLin2", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLin2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' Nothing when the lookup is missing.
            ActivityPlan_DebtorAddressLin2 = LKmodel?.DebtorAddressLin2
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorAddressLin2", value) = False Then
                ' The default caption follows the same spelling, "Debtor Address Lin 2", unless a
                ' user label or translation replaces it.
                value = XperiosLanguage.GetLanguageString("DebtorAddressLin2", "Debtor Address Lin 2")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorAddressLin2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Hidden in List view when the second address line is Nothing or "".
                            If Me.ActivityPlan_DebtorAddressLin2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlan_DebtorTown"

    ''' <summary>
    ''' Debtor town from tblContact, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "DebtorTown", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorTown As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If

            Dim LKmodel = ActivityPlan_ActivityPlanLK
            ' Nothing when the lookup is missing.
            ActivityPlan_DebtorTown = LKmodel?.DebtorTown
        End Get
    End Property

    ''' <summary>
    ''' The caption is resolved like every other label here: the user label for
    ''' "ActivityPlan_DebtorTown" first, then the "DebtorTown" language string with "Debtor Town" as
    ''' its default.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorTown_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorTown", value) = False Then
                value = XperiosLanguage.GetLanguageString("DebtorTown", "Debtor Town")
            End If
            Return value
        End Get
    End Property

#End Region

#End Region

End Class
