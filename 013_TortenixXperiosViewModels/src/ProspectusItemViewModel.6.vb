Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_ServiceType. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_ServiceType"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceType_Label As String
        Get
            Dim strValue As String = ""
            ' A View Definitions label, when present, replaces the language lookup entirely.
            ' The lookup key drops the "ActivityPlan_" prefix that the View Definitions field
            ' name carries.
            If UserGetLabelDsc("ActivityPlan_ServiceType", strValue) Then
                Return strValue
            End If
            ' The language key here is "ServiceType". ActivityPlan_ServiceTypeDsc_Label passes
            ' the same "Service Type" text under its own key, so both fields can show the same
            ' caption.
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_ServiceType. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_ServiceType"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceType_Visible As Boolean
        Get
            ' A Hide or Show from View Definitions always wins over the mode-based rule below.
            ' Only Notspecified lets the code decide.
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim enumMode As TortenixCoreEnums.XperiosViewModeEnum = ViewMode
                    ' With no View Definitions setting, this field is shown in every view
                    ' mode, whether or not a value is present.
                    Return True

            End Select

            ' This is reached only for a visibility result other than Hide, Show or
            ' Notspecified, and the field is then hidden.
            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "Debtor")>
    Public ReadOnly Property ActivityPlan_Debtor As Guid?
        Get
            ' In design mode a fixed Guid is returned without reading
            ' ActivityPlan_ActivityPlanLK.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The null-conditional read yields Nothing when no activity plan is linked. That
            ' keeps this Guid? empty instead of throwing.
            Return Me.ActivityPlan_ActivityPlanLK?.Debtor
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_Debtor. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_Debtor"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Debtor_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_Debtor", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_Debtor. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_Debtor"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Debtor_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Modify mode the debtor is shown only when one is set. All other modes
                    ' show it even when it is empty.
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.XperiosViewModeEnum.Modify
                            If Me.ActivityPlan_Debtor Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            ' Modes other than Modify show the field regardless of its value.
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "ContactCategory")>
    Public ReadOnly Property ActivityPlan_ContactCategory As Integer
        Get
            ' Design mode returns category 1, a non-zero value. This keeps the Modify-mode
            ' visibility check from hiding the field.
            If Bootstrapper.IsDesignMode Then Return 1

            Return Me.ActivityPlan_ActivityPlanLK?.ContactCategory
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_ContactCategory. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_ContactCategory"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ContactCategory_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_ContactCategory", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_ContactCategory. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_ContactCategory"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ContactCategory_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.XperiosViewModeEnum.Modify
                            ' ContactCategory is an Integer, so comparing it with Nothing
                            ' compares it with 0. In Modify mode a category of 0 hides the
                            ' field, and no other value does.
                            If Me.ActivityPlan_ContactCategory = Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' VenueID is nullable, so an activity plan with no venue reads as Nothing here.
    ''' </summary>
    <VSEditor("tblActivityPlan", "VenueID")>
    Public ReadOnly Property ActivityPlan_VenueID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Me.ActivityPlan_ActivityPlanLK?.VenueID
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_VenueID. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_VenueID"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_VenueID_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_VenueID", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_VenueID. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_VenueID"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_VenueID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.XperiosViewModeEnum.Modify
                            ' In Modify mode the venue is hidden when no venue is set.
                            If Me.ActivityPlan_VenueID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "StartDate")>
    Public ReadOnly Property ActivityPlan_StartDate As Date
        Get
            ' Design mode returns a fixed date, parsed with CDate, without reading the linked
            ' plan.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Return Me.ActivityPlan_ActivityPlanLK?.StartDate
        End Get
    End Property

    ''' <summary>
    ''' Gets the formatted value associated with field ActivityPlan_StartDate. If the View Definitions provides an alternative Value formatter then that is preferred, otherwise the standard VB formatting will be used.
    ''' <seealso cref="ActivityPlan_StartDate"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_StartDate_Formatted As String
        Get
            Dim Value As String = ""
            ' A View Definitions formatter takes precedence. Its output is returned as is,
            ' without the date pattern below.
            If MyBase.UserGetFormattedValue("ActivityPlan_StartDate", Value) Then Return Value
            ' StartDate is a non-nullable Date, so there is no empty guard here. The month
            ' abbreviation follows CurrentUICulture, the display language, rather than
            ' CurrentCulture. "dd-MMM-yy" gives a two-digit day, the abbreviated month name
            ' and a two-digit year, joined by hyphens.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ActivityPlan_StartDate) 'DATE
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_StartDate. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_StartDate"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_StartDate_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_StartDate", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_StartDate. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_StartDate"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_StartDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.XperiosViewModeEnum.Modify
                            ' StartDate is a non-nullable Date, so comparing it with Nothing
                            ' compares it with the Date default, midnight on the first day of
                            ' year 1. Only that value hides the field in Modify mode. Any real
                            ' start date keeps it shown.
                            If Me.ActivityPlan_StartDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' EndDate is nullable, unlike StartDate, so open-ended plans read as Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "EndDate")>
    Public ReadOnly Property ActivityPlan_EndDate As Date?
        Get
            ' Design mode returns a non-empty end date, so the Modify-mode check and the
            ' formatter both have a value to work with.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Return Me.ActivityPlan_ActivityPlanLK?.EndDate
        End Get
    End Property

    ''' <summary>
    ''' Gets the formatted value associated with field ActivityPlan_EndDate. If the View Definitions provides an alternative Value formatter then that is preferred, otherwise the standard VB formatting will be used.
    ''' <seealso cref="ActivityPlan_EndDate"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_EndDate_Formatted As String
        Get
            Dim Value As String = ""
            ' The View Definitions formatter is tried before the empty check. This lets it
            ' supply its own text for a missing end date.
            If MyBase.UserGetFormattedValue("ActivityPlan_EndDate", Value) Then Return Value
            ' A missing end date is never passed to String.Format. The string left in Value is
            ' returned instead.
            If Me.ActivityPlan_EndDate Is Nothing Then Return Value
            ' The pattern and culture match ActivityPlan_StartDate_Formatted, so both dates
            ' read alike on screen.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ActivityPlan_EndDate) 'DATE
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_EndDate. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_EndDate"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_EndDate_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_EndDate", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("EndDate", "End Date")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_EndDate. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_EndDate"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_EndDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.XperiosViewModeEnum.Modify
                            ' In Modify mode the end date is hidden when it is empty. Other
                            ' modes still show it, and there ActivityPlan_EndDate_Formatted
                            ' gives no date text.
                            If Me.ActivityPlan_EndDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "Activity")>
    Public ReadOnly Property ActivityPlan_Activity As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Me.ActivityPlan_ActivityPlanLK?.Activity
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_Activity. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_Activity"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Activity_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_Activity", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("Activity", "Activity")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_Activity. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_Activity"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Activity_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim enumMode As TortenixCoreEnums.XperiosViewModeEnum = ViewMode
                    ' Activity is a non-nullable Guid with no empty check, so without a View
                    ' Definitions setting it is shown in every mode.
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' GroupID is nullable, so a plan with no group reads as Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "GroupID")>
    Public ReadOnly Property ActivityPlan_GroupID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Me.ActivityPlan_ActivityPlanLK?.GroupID
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_GroupID. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_GroupID"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_GroupID_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_GroupID", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("GroupID", "Group ID")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_GroupID. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_GroupID"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_GroupID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.XperiosViewModeEnum.Modify
                            ' In Modify mode the group is hidden when no group is set.
                            If Me.ActivityPlan_GroupID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Audition is nullable, so a plan with no audition reads as Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "Audition")>
    Public ReadOnly Property ActivityPlan_Audition As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Me.ActivityPlan_ActivityPlanLK?.Audition
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_Audition. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_Audition"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Audition_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_Audition", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("Audition", "Audition")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_Audition. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_Audition"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Audition_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.XperiosViewModeEnum.Modify
                            ' In Modify mode the audition is hidden when none is set.
                            If Me.ActivityPlan_Audition Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' EventID is nullable, so a plan with no event reads as Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "EventID")>
    Public ReadOnly Property ActivityPlan_EventID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Me.ActivityPlan_ActivityPlanLK?.EventID
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_EventID. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_EventID"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_EventID_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_EventID", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("EventID", "Event ID")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_EventID. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_EventID"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_EventID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.XperiosViewModeEnum.Modify
                            ' In Modify mode the event is hidden when none is set.
                            If Me.ActivityPlan_EventID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' ExamSession is nullable, so a plan with no exam session reads as Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ExamSession")>
    Public ReadOnly Property ActivityPlan_ExamSession As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Me.ActivityPlan_ActivityPlanLK?.ExamSession
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_ExamSession. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_ExamSession"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ExamSession_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_ExamSession", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_ExamSession. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_ExamSession"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ExamSession_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.XperiosViewModeEnum.Modify
                            ' In Modify mode the exam session is hidden when none is set.
                            If Me.ActivityPlan_ExamSession Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "LinkedToTerms")>
    Public ReadOnly Property ActivityPlan_LinkedToTerms As Boolean
        Get
            ' Nothing converted to Boolean is False, so in design mode this flag reads False.
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return Me.ActivityPlan_ActivityPlanLK?.LinkedToTerms
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_LinkedToTerms. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_LinkedToTerms"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_LinkedToTerms_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_LinkedToTerms", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_LinkedToTerms. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_LinkedToTerms"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_LinkedToTerms_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_LinkedToTerms")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim enumMode As TortenixCoreEnums.XperiosViewModeEnum = ViewMode
                    ' As a Boolean this flag always holds True or False, and it is shown in
                    ' every mode unless View Definitions hide it.
                    Return True

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "IgnoreBankHolidays")>
    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays As Boolean
        Get
            ' Nothing converted to Boolean is False, so in design mode this flag reads False.
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return Me.ActivityPlan_ActivityPlanLK?.IgnoreBankHolidays
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_IgnoreBankHolidays. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_IgnoreBankHolidays"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_IgnoreBankHolidays", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("IgnoreBankHolidays", "Ignore Bank Holidays")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_IgnoreBankHolidays. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_IgnoreBankHolidays"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_IgnoreBankHolidays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim enumMode As TortenixCoreEnums.XperiosViewModeEnum = ViewMode
                    ' As a Boolean this flag always holds True or False, and it is shown in
                    ' every mode unless View Definitions hide it.
                    Return True

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlan", "LedgerCode")>
    Public ReadOnly Property ActivityPlan_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Me.ActivityPlan_ActivityPlanLK?.LedgerCode
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_LedgerCode. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_LedgerCode"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_LedgerCode_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_LedgerCode", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_LedgerCode. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_LedgerCode"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_LedgerCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim enumMode As TortenixCoreEnums.XperiosViewModeEnum = ViewMode
                    ' LedgerCode is a non-nullable Guid with no empty check, so it is shown in
                    ' every mode unless View Definitions hide it.
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' VATCode is nullable, so a plan with no VAT code reads as Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "VATCode")>
    Public ReadOnly Property ActivityPlan_VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Me.ActivityPlan_ActivityPlanLK?.VATCode
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_VATCode. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_VATCode"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_VATCode_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_VATCode", strValue) Then
                Return strValue
            End If
            ' Unlike the other labels, the text passed with the key has no space inside it.
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_VATCode. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_VATCode"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_VATCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.XperiosViewModeEnum.Modify
                            ' In Modify mode the VAT code is hidden when none is set.
                            If Me.ActivityPlan_VATCode Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The editor binds to tblActivity rather than tblActivityPlan, with a 100-character limit.
    ''' The value is still read through the linked plan.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ActivityDsc As String
        Get
            ' In design mode the text names the field, so a designer can tell which binding
            ' shows it.
            If Bootstrapper.IsDesignMode Then Return "(ActivityDsc Value)"

            Return Me.ActivityPlan_ActivityPlanLK?.ActivityDsc
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_ActivityDsc. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_ActivityDsc"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityDsc_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_ActivityDsc", strValue) Then
                Return strValue
            End If
            ' The text passed here, "Activity", is the same as for
            ' ActivityPlan_Activity_Label. The two fields can carry the same caption unless
            ' one is overridden.
            Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_ActivityDsc. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_ActivityDsc"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.XperiosViewModeEnum.Modify
                            ' Visual Basic's string equality treats Nothing as equal to "". So
                            ' in Modify mode the field is hidden both when no plan is linked
                            ' and when the description is blank.
                            If Me.ActivityPlan_ActivityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The editor binds to tblActivityGroup, and input is limited to 30 characters.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityGroupDsc Value)"

            Return Me.ActivityPlan_ActivityPlanLK?.ActivityGroupDsc
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_ActivityGroupDsc. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_ActivityGroupDsc"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_ActivityGroupDsc", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_ActivityGroupDsc. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_ActivityGroupDsc"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.XperiosViewModeEnum.Modify
                            ' As with ActivityDsc, both a Nothing and an empty group
                            ' description hide the field in Modify mode.
                            If Me.ActivityPlan_ActivityGroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The editor binds to tblServiceType, and input is limited to 100 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"

            Return Me.ActivityPlan_ActivityPlanLK?.ServiceTypeDsc
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_ServiceTypeDsc. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_ServiceTypeDsc"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_ServiceTypeDsc", strValue) Then
                Return strValue
            End If
            ' The text passed here, "Service Type", is the same as for
            ' ActivityPlan_ServiceType_Label. The two fields can carry the same caption unless
            ' one is overridden.
            Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_ServiceTypeDsc. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_ServiceTypeDsc"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case TortenixCoreEnums.XperiosViewModeEnum.Modify
                            ' As with ActivityDsc, both a Nothing and an empty service type
                            ' description hide the field in Modify mode.
                            If Me.ActivityPlan_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The editor binds to tblServiceType. The value is a nullable Byte, so categories run from
    ''' 0 to 255 or are empty.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory As Byte?
        Get
            ' Design mode returns category 1 without reading the linked plan.
            If Bootstrapper.IsDesignMode Then Return 1

            Return Me.ActivityPlan_ActivityPlanLK?.ServiceTypeCategory
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_ServiceTypeCategory. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_ServiceTypeCategory"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_ServiceTypeCategory", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_ServiceTypeCategory. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_ServiceTypeCategory"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim enumMode As TortenixCoreEnums.XperiosViewModeEnum = ViewMode
                    ' The category is shown in every mode even when it is empty, unlike the
                    ' Modify-mode rule used for the description fields.
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The editor binds to tblContact. The value is a nullable Boolean, so it can be True,
    ''' False or empty when no plan is linked.
    ''' </summary>
    <VSEditor("tblContact", "DebtorIndividual")>
    Public ReadOnly Property ActivityPlan_DebtorIndividual As Boolean?
        Get
            ' Design mode returns a set False rather than Nothing, so a designer sees a value
            ' here.
            If Bootstrapper.IsDesignMode Then Return False

            Return Me.ActivityPlan_ActivityPlanLK?.DebtorIndividual
        End Get
    End Property

    ''' <summary>
    ''' Gets the label text that best represents field ActivityPlan_DebtorIndividual. 
    ''' <para>If View Definitions provides an alternative Label description then that is preferred, otherwise the standard data dictionary label will be used.</para>
    ''' <seealso cref="ActivityPlan_DebtorIndividual"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorIndividual_Label As String
        Get
            Dim strValue As String = ""
            If MyBase.UserGetLabelDsc("ActivityPlan_DebtorIndividual", strValue) Then
                Return strValue
            End If
            Return XperiosLanguage.GetLanguageString("DebtorIndividual", "Debtor Individual")
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean that represents the visibility status of field ActivityPlan_DebtorIndividual. 
    ''' <para>If View Definitions provides an alternative Visibility control then that is preferred, otherwise the code will control the visibility of the field.</para>
    ''' <seealso cref="ActivityPlan_DebtorIndividual"/>
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorIndividual_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ActivityPlan_DebtorIndividual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim enumMode As TortenixCoreEnums.XperiosViewModeEnum = ViewMode
                    ' The debtor flag is shown in every mode even when it is empty, unlike
                    ' ActivityPlan_Debtor, which Modify mode hides when empty.
                    Return True

            End Select

            Return False
        End Get
    End Property

End Class
