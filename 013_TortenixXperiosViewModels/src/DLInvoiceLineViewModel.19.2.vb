Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel
#Region "tblServiceType Fields"

    ''' <summary>
    ''' Each visibility property maps the user's setting the same way. Hidden and any value not
    ''' listed below give False. VisibleAsInEditor gives True. The start date option flags have no
    ''' mode rule, so VisibleDependsOnMode always shows them.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Read-only mirror of the service type lookup. Null-propagation through
    ''' ServiceType_ServiceTypeLK makes every field fall back to its default when no service type is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            ' In the designer a fixed sample value is returned so the layout has something to
            ' show, and the lookup is never touched.
            If Bootstrapper.IsDesignMode Then Return 1
            ' CByte keeps the fallback a Byte, so the If result is Byte and needs no narrowing
            ' conversion back to the property type.
            Return If(ServiceType_ServiceTypeLK?.StartDateOverrun, CByte(0))
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim result As String = ""
            ' A user-defined label takes precedence. Otherwise the language string keyed by the
            ' field name is used, with the English text as its fallback.
            If UserGetLabelDsc("ServiceType_StartDateOverrun", result) Then Return result
            Return XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    ' Every view mode shows this field. Only some fields hide themselves in edit
                    ' mode when they are empty.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            ' Design mode returns "T" so the formatted value shows "Termly".
            If Bootstrapper.IsDesignMode Then Return "T"
            Return ServiceType_ServiceTypeLK?.InvoiceFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim result As String = ""
            ' A user-supplied formatted value wins over the built-in code mapping.
            If UserGetFormattedValue("ServiceType_InvoiceFrequency", result) Then Return result
            ' A missing frequency formats as an empty string rather than Nothing.
            If ServiceType_InvoiceFrequency Is Nothing Then Return ""
            ' Only the exact upper-case codes "T" and "Y" are recognised. Any other code,
            ' including lower case, formats as an empty string.
            Select Case ServiceType_InvoiceFrequency
                Case "T"
                    Return "Termly"
                Case "Y"
                    Return "Yearly"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrequency", result) Then Return result
            Return XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In edit mode an empty frequency hides the field. VB string equality
                            ' treats Nothing as "", so a missing service type also hides it.
                            If ServiceType_InvoiceFrequency = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(ServiceType_ServiceTypeLK?.AutoSchedule, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_AutoSchedule", result) Then Return result
            Return XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressPupilsDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(ServiceType_ServiceTypeLK?.ProgressPupilsDiscountsReApply, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsDiscountsReApply", result) Then Return result
            Return XperiosLanguage.GetLanguageString("ProgressPupilsDiscountsReApply", "Progress Pupils Discounts Re Apply")
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", result) Then Return result
            Return XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
        End Get
    End Property

    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(ServiceType_ServiceTypeLK?.AllowOrganisations, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_AllowOrganisations", result) Then Return result
            Return XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(ServiceType_ServiceTypeLK?.AllowIndividuals, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_AllowIndividuals", result) Then Return result
            Return XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            ' Design mode returns a non-null Guid, so the edit-mode HasValue check below shows the
            ' field in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.TeacherActivityType
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_TeacherActivityType", result) Then Return result
            Return XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In edit mode the field is hidden when the service type has no
                            ' teacher activity type or no service type is loaded.
                            If ServiceType_TeacherActivityType.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "UseGenericEmailForSLA")>
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(ServiceType_ServiceTypeLK?.UseGenericEmailForSLA, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_UseGenericEmailForSLA", result) Then Return result
            Return XperiosLanguage.GetLanguageString("UseGenericEmailForSLA", "Use Generic Email For SLA")
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseGenericEmailForSLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "SLASignRequestSubject", MaxLength:=200)>
    Public ReadOnly Property ServiceType_SLASignRequestSubject As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SLASignRequestSubject Value)"
            Return ServiceType_ServiceTypeLK?.SLASignRequestSubject
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestSubject_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_SLASignRequestSubject", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SLASignRequestSubject", "SLASign Request Subject")
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestSubject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SLASignRequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' VB string "=" treats Nothing as equal to "", so both a null and an
                            ' empty subject hide the field in edit mode.
                            If ServiceType_SLASignRequestSubject = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "SLASignRequestReminderPeriod")>
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(ServiceType_ServiceTypeLK?.SLASignRequestReminderPeriod, 0)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_SLASignRequestReminderPeriod", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SLASignRequestReminderPeriod", "SLASign Request Reminder Period")
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SLASignRequestReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Zero counts as unset here. The null fallback above is also 0, so a
                            ' missing service type hides the field in edit mode too.
                            If ServiceType_SLASignRequestReminderPeriod = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SignTandCsText Value)"
            Return ServiceType_ServiceTypeLK?.SignTandCsText
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_SignTandCsText", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Both a null and an empty text hide the field in edit mode, because
                            ' VB string comparison treats Nothing as "".
                            If ServiceType_SignTandCsText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "Archive")>
    Public ReadOnly Property ServiceType_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(ServiceType_ServiceTypeLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_Archive", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "tblSubsidy Fields"
    ''' <summary>
    ''' Resolves the subsidy lookup row for the Subsidy ID. With no ID it always returns Nothing and
    ''' leaves the cached row as it is.
    ''' </summary>
    Public Property Subsidy_SubsidyLK As LKSubsidyViewModel
        Get
            If Me.Subsidy.HasValue Then

                ' When this line belongs to a subsidy's own collection, the parent's lookup row is
                ' returned directly and no list is searched. The match is on the exact type, so a
                ' class derived from SubsidyViewModel takes the list search path instead.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(SubsidyViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, SubsidyViewModel).LKSubsidyViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.SubsidyLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso Me.SubsidyLK Is Nothing Then
                    Return Nothing
                End If

                ' The cached row is reused only while its ID still equals Subsidy. After Subsidy
                ' changes, the list is searched again.
                If m_Subsidy_SubsidyLK IsNot Nothing Then
                    If m_Subsidy_SubsidyLK.ID <> Me.Subsidy Then
                        'continue
                    Else
                        Return m_Subsidy_SubsidyLK
                    End If
                End If

                ' Lines in a collection search the collection's shared lookup list. A standalone
                ' line searches its own list.
                If ParentCollection IsNot Nothing Then
                    For Each LK As LKSubsidyViewModel In ParentCollection.SubsidyLK
                        ' The first row with a matching ID wins, so a duplicate ID later in the
                        ' list is never picked.
                        If LK.ID = Me.Subsidy Then
                            m_Subsidy_SubsidyLK = LK
                            Exit For
                        End If
                    Next
                Else
                    For Each LK As LKSubsidyViewModel In Me.SubsidyLK
                        If LK.ID = Me.Subsidy Then
                            m_Subsidy_SubsidyLK = LK
                            Exit For
                        End If
                    Next
                End If
            Else
                Return Nothing
            End If
            ' Returns whatever the cache holds after the search.
            Return m_Subsidy_SubsidyLK
        End Get
        Set(value As LKSubsidyViewModel)
            ' Assigning Nothing only clears the cache. Subsidy keeps its ID, so the next get
            ' searches for that ID again.
            m_Subsidy_SubsidyLK = value
            If m_Subsidy_SubsidyLK IsNot Nothing Then
                ' Subsidy is nullable, so "<" ">" against Nothing yields Nothing, which If treats
                ' as False. The explicit Is Nothing test makes the first assignment to an empty
                ' Subsidy count as a change.
                If Me.Subsidy <> m_Subsidy_SubsidyLK.ID OrElse Me.Subsidy Is Nothing Then
                    Me.Subsidy = m_Subsidy_SubsidyLK.ID
                    ' An attached line flags its parent collection as modified, otherwise the line
                    ' itself. The flag is raised only when the ID actually changes, so
                    ' re-assigning the same row marks nothing.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing when no subsidy row resolves.
    ''' </summary>
    Public ReadOnly Property Subsidy_DisplayName As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' The display name comes from the lookup row, so it follows any later change to
            ' Subsidy_SubsidyLK.
            Return Subsidy_SubsidyLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property Subsidy_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)"
            ' Read from the resolved lookup row. It is Nothing when Subsidy is empty or no
            ' matching row is found.
            Return Subsidy_SubsidyLK?.SubsidyDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyDsc", result) Then Return result
            ' The label key is the field name, but its English fallback is just "Subsidy".
            Return XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
        End Get
    End Property


#End Region

End Class
