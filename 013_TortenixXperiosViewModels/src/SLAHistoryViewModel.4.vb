' Projects the fields of the ActivityPlan_ActivityPlanLK lookup object onto the view model as
' read-only display properties, one group per column. Each group has a value property tagged with
' VSEditor, a Label property, a Visible property, and a Formatted property for the two dates.
' Value getters return a fixed placeholder in design mode. Otherwise they read the lookup object
' and fall back to null, Nothing or DateTime.MinValue when it is absent. Label and Formatted
' getters ask a user hook first and fall back to the language table or a dd-MMM-yy pattern.
' Visible getters obey UserCodeCheckVisibility first and apply a ViewMode rule only when it
' returns NotSpecified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Language

Partial Public Class SLAHistoryViewModel
    Inherits ListModifyItemBaseViewModel

#Region " LK Activity if ActivityPlan "

    ' LK Properties of ActivityPlan
    Public ReadOnly Property ActivityPlan_ContactCategory_Visible() As Boolean
        Get
            ' The key passed here is the property name without the _Visible suffix, the same key
            ' the Label properties pass to UserGetLabelDsc. An explicit Hide or Show wins
            ' outright, and only NotSpecified reaches the ViewMode rule.
            Select Case UserCodeCheckVisibility("ActivityPlan_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    ' In list mode an empty value hides the column, while every other view mode
                    ' shows the field whatever it holds.
                    Select Case ViewMode
                        Case PageViewMode.List
                            ' A ContactCategory of 0 counts as empty here, so a row whose category
                            ' is 0 hides this column in list mode.
                            If ActivityPlan_ContactCategory = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
            ' NotSpecified, so any such value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor arguments name a table and column, but the value itself is read from the
    ''' ActivityPlan_ActivityPlanLK object rather than from that table.
    ''' </summary>
    <VSEditor("tblActivityPlan", "VenueID")>
    Public ReadOnly Property ActivityPlan_VenueID As System.Guid?
        Get
            ' Design mode returns before the lookup object is touched, so the designer gets a
            ' fixed placeholder and never depends on loaded data.
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Because the property type is Guid?, the Nothing branch yields null rather than a
            ' default Guid. The list-mode visibility rule below relies on that null to hide the
            ' column when no lookup object exists.
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.VenueID)
        End Get
    End Property

    ''' <summary>
    ''' Labels resolve in two steps: a user override from UserGetLabelDsc first, then the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_VenueID_Label() As String
        Get
            Dim strLanguageText As String = ""
            ' When UserGetLabelDsc returns True, whatever it left in strLanguageText is returned
            ' as is, even an empty string. Only False falls back to the language table.
            If UserGetLabelDsc("ActivityPlan_VenueID", strLanguageText) = False Then
                ' The language key is the bare column name without the ActivityPlan_ prefix, and
                ' the second argument supplies the readable English text paired with it.
                Return XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_VenueID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' A null VenueID, which includes the case where the lookup object is
                            ' Nothing, hides the column in list mode.
                            If ActivityPlan_VenueID Is Nothing Then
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
    ''' StartDate is non-nullable, so a missing value cannot be null and is represented by
    ''' DateTime.MinValue instead.
    ''' </summary>
    <VSEditor("tblActivityPlan", "StartDate")>
    Public ReadOnly Property ActivityPlan_StartDate As System.DateTime
        Get
            ' Returning a string from a DateTime property relies on implicit narrowing conversion.
            ' That needs Option Strict Off, and the literal is parsed under the current culture
            ' settings.
            If IsDesignMode Then Return "01-Jan-2000"
            ' With no lookup object the result is DateTime.MinValue, the same value that Nothing
            ' takes for a DateTime.
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, System.DateTime.MinValue, ActivityPlan_ActivityPlanLK.StartDate)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_StartDate_Formatted() As String
        Get
            Dim strLanguageText As String = ""
            ' Unlike the Label pattern, a False result does not return at once. The local string
            ' is overwritten with the default format, and the single Return below serves both
            ' paths.
            If UserGetFormattedValue("ActivityPlan_StartDate", strLanguageText) = False Then
                ' The dd-MMM-yy pattern gives a two-digit day, the month abbreviation from
                ' CurrentUICulture and a two-digit year. With no lookup object it formats
                ' DateTime.MinValue rather than returning an empty string.
                strLanguageText = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_StartDate)
            End If
            Return strLanguageText
        End Get
    End Property

    ''' <summary>
    ''' Same two-step resolution as the other labels, keyed on "ActivityPlan_StartDate" for the
    ''' override and "StartDate" for the language table.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_StartDate_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_StartDate", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' Comparing a DateTime with Nothing compares it with
                            ' DateTime.MinValue. So the MinValue fallback from
                            ' ActivityPlan_StartDate is what hides this column in list mode when
                            ' the lookup object is missing.
                            If ActivityPlan_StartDate = Nothing Then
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
    ''' EndDate is nullable, so both an absent end date and an absent lookup object read as null.
    ''' </summary>
    <VSEditor("tblActivityPlan", "EndDate")>
    Public ReadOnly Property ActivityPlan_EndDate As System.DateTime?
        Get
            ' Uses the same implicit string-to-date conversion as the StartDate placeholder, here
            ' wrapped into a Nullable DateTime.
            If IsDesignMode Then Return "01-Jan-2000"
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.EndDate)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_EndDate_Formatted() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetFormattedValue("ActivityPlan_EndDate", strLanguageText) = False Then
                ' Only a present end date is formatted. A null one leaves strLanguageText as the
                ' empty string, so the cell shows blank instead of a formatted minimum date.
                If (ActivityPlan_EndDate Is Nothing) = False Then
                    ' The Nullable argument is boxed as its underlying DateTime, so the dd-MMM-yy
                    ' pattern applies exactly as it does for the start date.
                    strLanguageText = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_EndDate)
                End If
            End If
            Return strLanguageText
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_EndDate_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_EndDate", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("EndDate", "End Date")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_EndDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' Null end dates hide the column in list mode; in edit or detail modes
                            ' the field stays visible, empty or not.
                            If ActivityPlan_EndDate Is Nothing Then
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
    ''' Activity is a non-nullable Guid, so the Nothing branch below yields the default Guid instead
    ''' of null when the lookup object is missing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "Activity")>
    Public ReadOnly Property ActivityPlan_Activity As System.Guid
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.Activity)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Activity_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_Activity", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("Activity", "Activity")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Activity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' No emptiness test is made for this non-nullable field: both branches
                            ' return True, so with NotSpecified the field is shown in every
                            ' ViewMode.
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' GroupID is nullable, so its list-mode visibility follows whether a value is present.
    ''' </summary>
    <VSEditor("tblActivityPlan", "GroupID")>
    Public ReadOnly Property ActivityPlan_GroupID As System.Guid?
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The If expression takes the type Guid? from the nullable branch, so a missing lookup
            ' object gives null here.
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.GroupID)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_GroupID_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_GroupID", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_GroupID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' A null group, or no lookup object at all, hides the column in list
                            ' mode.
                            If ActivityPlan_GroupID Is Nothing Then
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
    ''' Audition follows the nullable Guid pattern: null when absent, with the column hidden in list
    ''' mode on null.
    ''' </summary>
    <VSEditor("tblActivityPlan", "Audition")>
    Public ReadOnly Property ActivityPlan_Audition As System.Guid?
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.Audition)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Audition_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_Audition", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("Audition", "Audition")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Audition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' The null test reads ActivityPlan_Audition, so in design mode the
                            ' placeholder makes the column visible.
                            If ActivityPlan_Audition Is Nothing Then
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
    ''' EventID is another nullable Guid, read through the same lookup object as the fields above.
    ''' </summary>
    <VSEditor("tblActivityPlan", "EventID")>
    Public ReadOnly Property ActivityPlan_EventID As System.Guid?
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.EventID)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_EventID_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_EventID", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("EventID", "Event ID")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_EventID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' Hidden in list mode only when null; a present EventID of any value
                            ' shows the column.
                            If ActivityPlan_EventID Is Nothing Then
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
    ''' ExamSession uses the nullable Guid pattern, so an absent lookup object and an absent session
    ''' both read as null.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ExamSession")>
    Public ReadOnly Property ActivityPlan_ExamSession As System.Guid?
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.ExamSession)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ExamSession_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_ExamSession", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ExamSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' The same null test governs list-mode visibility as for the other
                            ' nullable Guid fields.
                            If ActivityPlan_ExamSession Is Nothing Then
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
    ''' LinkedToTerms is a plain Boolean.
    ''' </summary>
    <VSEditor("tblActivityPlan", "LinkedToTerms")>
    Public ReadOnly Property ActivityPlan_LinkedToTerms As Boolean
        Get
            If IsDesignMode Then Return False
            ' Nothing converts to False for a Boolean, so a missing lookup object reads the same
            ' as a stored False.
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.LinkedToTerms)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_LinkedToTerms_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_LinkedToTerms", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_LinkedToTerms_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_LinkedToTerms")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' A plain Boolean has no empty state, so both branches show the field
                            ' whatever its value.
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' IgnoreBankHolidays is a plain Boolean like LinkedToTerms.
    ''' </summary>
    <VSEditor("tblActivityPlan", "IgnoreBankHolidays")>
    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays As Boolean
        Get
            If IsDesignMode Then Return False
            ' A missing lookup object is reported as False, with no separate empty state.
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.IgnoreBankHolidays)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_IgnoreBankHolidays", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("IgnoreBankHolidays", "Ignore Bank Holidays")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_IgnoreBankHolidays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' Always shown in list mode when user code leaves visibility
                            ' unspecified, because a Boolean column has no empty value to hide.
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' LedgerCode is a non-nullable Guid, like Activity.
    ''' </summary>
    <VSEditor("tblActivityPlan", "LedgerCode")>
    Public ReadOnly Property ActivityPlan_LedgerCode As System.Guid
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The Nothing branch yields the default Guid here rather than null.
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.LedgerCode)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_LedgerCode_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_LedgerCode", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' Both branches return True, so no emptiness check applies to this
                            ' non-nullable field.
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' VATCode is a nullable Guid, unlike LedgerCode, so its absence is distinguishable and drives
    ''' list-mode visibility.
    ''' </summary>
    <VSEditor("tblActivityPlan", "VATCode")>
    Public ReadOnly Property ActivityPlan_VATCode As System.Guid?
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.VATCode)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_VATCode_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_VATCode", strLanguageText) = False Then
                ' The English text passed here is "VATCode" without a space, so that form is what
                ' appears when the language table supplies no other.
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' Null VAT codes hide the column in list mode.
                            If ActivityPlan_VATCode Is Nothing Then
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
    ''' The attribute names tblActivity with a maxlength of 100. The value is still read from
    ''' ActivityPlan_ActivityPlanLK, which carries columns from several tables.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", maxlength:=100)>
    Public ReadOnly Property ActivityPlan_ActivityDsc As System.String
        Get
            If IsDesignMode Then Return "(ActivityDsc Value)"
            ' A missing lookup object gives Nothing here, not an empty string.
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.ActivityDsc)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityDsc_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_ActivityDsc", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' VB string equality treats Nothing as equal to "", so both a null and
                            ' an empty description hide the column in list mode.
                            If ActivityPlan_ActivityDsc = "" Then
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
    ''' ActivityGroupDsc comes from tblActivityGroup per the attribute, with a maxlength of 30, and
    ''' is read through the same lookup object.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", maxlength:=30)>
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc As System.String
        Get
            If IsDesignMode Then Return "(ActivityGroupDsc Value)"
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.ActivityGroupDsc)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_ActivityGroupDsc", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' As with ActivityDsc, null and empty both count as empty under VB
                            ' string equality.
                            If ActivityPlan_ActivityGroupDsc = "" Then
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
    ''' ServiceTypeDsc is tagged with tblServiceType and a maxlength of 100.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", maxlength:=100)>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc As System.String
        Get
            If IsDesignMode Then Return "(ServiceTypeDsc Value)"
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.ServiceTypeDsc)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_ServiceTypeDsc", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' Null or empty service type text hides the column in list mode.
                            If ActivityPlan_ServiceTypeDsc = "" Then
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
    ''' ServiceTypeCategory is a nullable Byte; the design-mode literal 1 widens implicitly to
    ''' Byte?.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory As System.Byte?
        Get
            If IsDesignMode Then Return 1
            ' The null-conditional operator gives the same result as the If pattern used
            ' elsewhere: null when the lookup object is Nothing, otherwise the object's value.
            Return ActivityPlan_ActivityPlanLK?.ServiceTypeCategory
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_ServiceTypeCategory", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' No null test is made, so a null category still shows the column in
                            ' list mode.
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DebtorIndividual is Boolean?, so unlike LinkedToTerms a missing lookup object stays null
    ''' rather than becoming False.
    ''' </summary>
    <VSEditor("tblContact", "DebtorIndividual")>
    Public ReadOnly Property ActivityPlan_DebtorIndividual As System.Boolean?
        Get
            If IsDesignMode Then Return False
            ' The null-conditional read keeps null, True and False distinct.
            Return ActivityPlan_ActivityPlanLK?.DebtorIndividual
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorIndividual_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorIndividual", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("DebtorIndividual", "Debtor Individual")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorIndividual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorIndividual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' Returns True in list mode even when the value is null, since this
                            ' rule has no null test.
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DebtorFirstName is tagged with tblContact and a maxlength of 30, yet is read from the
    ''' activity plan lookup object.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", maxlength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorFirstName As System.String
        Get
            ' The design-mode placeholder text says FirstName without the Debtor prefix; it
            ' appears only in the designer.
            If IsDesignMode Then Return "(FirstName Value)"
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.DebtorFirstName)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorFirstName_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorFirstName", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' Null and empty first names both hide the column in list mode because
                            ' of VB string equality.
                            If ActivityPlan_DebtorFirstName = "" Then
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
    ''' DebtorLastName mirrors DebtorFirstName: same table in the attribute, same maxlength, same
    ''' lookup source.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", maxlength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorLastName As System.String
        Get
            If IsDesignMode Then Return "(LastName Value)"
            Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.DebtorLastName)
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLastName_Label() As String
        Get
            Dim strLanguageText As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorLastName", strLanguageText) = False Then
                Return XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            Else
                Return strLanguageText
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

                    Select Case ViewMode
                        Case PageViewMode.List
                            ' An empty or null last name hides the column in list mode,
                            ' independently of whether the first name is present.
                            If ActivityPlan_DebtorLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select
            ' Any visibility result outside the three handled members hides the field, matching
            ' every other _Visible property here.
            Return False
        End Get
    End Property


#End Region

End Class
