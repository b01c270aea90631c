' Exposes the fields of the linked activity plan record to the view as read-only bindable
' properties. Each column has a value property, plus label and visibility companions, and the two
' dates also have a formatted one. Every value getter returns a fixed placeholder while
' Bootstrapper.IsDesignMode is set. Otherwise it reads ActivityPlan_ActivityPlanLK once and
' returns Nothing when that is Nothing. Label, formatted and visibility getters first ask the user
' hooks UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility, keyed by the value
' property's name, and use built-in behaviour only when the hook does not decide. Nothing is
' cached, so every binding read recomputes from the current linked record and ViewMode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SLARequestChangeViewModel

#Region "ActivityPlan Selectable Columns"
    ' ActivityPlan.StartDate
    <VSEditor("tblActivityPlan", "StartDate")>
    Public ReadOnly Property ActivityPlan_StartDate As Date
        Get
            ' In design mode the linked record is never touched. The language's implicit
            ' conversion turns the string into a Date, so the designer has a sample value to show.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            ' Reading the lookup once into a local means the null check and the field read below
            ' use the same object, and the lookup property is evaluated only once per call.
            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' The property type is a non-nullable Date, so Nothing here becomes the default
                ' Date value rather than a null. A caller cannot tell a missing record from a
                ' record holding that value.
                Return Nothing
            Else
                Return customerLK.StartDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Text form of the start date, for places where the view shows the date as a string instead of
    ''' binding the Date itself.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_StartDate_Formatted As String
        Get
            Dim ret As String = ""
            ' When the hook returns True, the text it left in ret is returned unchanged and the
            ' built-in pattern below is skipped.
            If UserGetFormattedValue("ActivityPlan_StartDate", ret) = True Then Return ret
            ' The pattern gives a two-digit day, the UI culture's abbreviated month and a
            ' two-digit year, so the design-mode value prints as 01-Jan-00 under an English UI
            ' culture. The value is not checked for emptiness, so a missing record formats the
            ' default Date the same way.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_StartDate)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the start date column. The hook's caption wins over the language table.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_StartDate_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_StartDate", ret) = True Then Return ret
            ' Falls back to the language string for the key StartDate, passing Start Date as the
            ' default caption.
            Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the start date column is shown. The hook's Hide or Show answer is final, and
    ''' the view mode only matters when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_StartDate_Visible As Boolean
        Get
            ' The hook is keyed by the literal property name. Renaming the property without
            ' changing this string detaches any user visibility rule for it.
            Select Case UserCodeCheckVisibility("ActivityPlan_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In list view, columns with no value are hidden. In every other view mode the
                    ' column is shown whatever its value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Comparing a Date with Nothing compares it with the default Date. A
                        ' missing linked record, which yields that default, therefore hides the
                        ' column in list view.
                        Return If(ActivityPlan_StartDate = Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns an enum value other than the three handled cases,
            ' and that hides the column.
            Return False
        End Get
    End Property

    ' ActivityPlan.EndDate
    <VSEditor("tblActivityPlan", "EndDate")>
    Public ReadOnly Property ActivityPlan_EndDate As Date?
        Get
            ' Same placeholder as the start date, converted to Date and then wrapped in the
            ' nullable type.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' Unlike the start date, the nullable type keeps Nothing as a real null. The
                ' formatted and visibility getters below test it with Is Nothing.
                Return Nothing
            Else
                Return customerLK.EndDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Text form of the end date. Unlike the start date, a null end date produces text with no date
    ''' in it instead of a formatted default date.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_EndDate_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("ActivityPlan_EndDate", ret) = True Then Return ret
            ' Only an end date that has a value is formatted, using the same dd-MMM-yy pattern and
            ' UI culture as the start date.
            If Not ActivityPlan_EndDate Is Nothing Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_EndDate)
            ' With no end date, whether the record holds none or there is no record, the result is
            ' ret, which started as an empty string.
            Return ret
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_EndDate_Label As String
        Get
            Dim ret As String = ""
            ' A hook-supplied caption overrides the language table for this column too.
            If UserGetLabelDsc("ActivityPlan_EndDate", ret) = True Then Return ret
            Return XperiosLanguage.GetLanguageString("EndDate", "End Date")
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_EndDate_Visible As Boolean
        Get
            ' Same three-way decision as the start date, except that emptiness is judged on the
            ' nullable value.
            Select Case UserCodeCheckVisibility("ActivityPlan_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In list view a null end date hides the column. Any end date that has a
                        ' value shows it.
                        Return If(ActivityPlan_EndDate Is Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select
            ' Any unhandled hook result hides the end date column.
            Return False
        End Get
    End Property

    ' ActivityPlan.Activity
    <VSEditor("tblActivityPlan", "Activity")>
    Public ReadOnly Property ActivityPlan_Activity As Guid
        Get
            ' Design mode returns a fixed Guid parsed from a literal, never reading the linked
            ' record.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' The property is a non-nullable Guid, so Nothing becomes the default Guid value
                ' and not a null.
                Return Nothing
            Else
                Return customerLK.Activity
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the activity column. This column has no formatted companion, so any display text
    ''' comes from the view's own binding.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Activity_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_Activity", ret) = True Then Return ret
            Return XperiosLanguage.GetLanguageString("Activity", "Activity")
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Activity_Visible As Boolean
        Get
            ' The hook result is evaluated once per read, and the Select Case branches on it.
            Select Case UserCodeCheckVisibility("ActivityPlan_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so when the hook returns Notspecified the
                    ' activity column is shown in every view mode, even with no linked record.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Only an unhandled hook result hides the activity column.
            Return False
        End Get
    End Property

    ' ActivityPlan.GroupID
    <VSEditor("tblActivityPlan", "GroupID")>
    Public ReadOnly Property ActivityPlan_GroupID As Guid?
        Get
            ' Same placeholder Guid as the activity column, wrapped in the nullable type.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' Because GroupID is nullable, a missing record yields null here and not a default
                ' Guid.
                Return Nothing
            Else
                Return customerLK.GroupID
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_GroupID_Label As String
        Get
            Dim ret As String = ""
            ' A caption from the hook replaces the default caption Group ID.
            If UserGetLabelDsc("ActivityPlan_GroupID", ret) = True Then Return ret
            Return XperiosLanguage.GetLanguageString("GroupID", "Group ID")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In list view a null group hides the column, whether the record holds no
                        ' group or there is no record at all.
                        Return If(ActivityPlan_GroupID Is Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.Audition
    <VSEditor("tblActivityPlan", "Audition")>
    Public ReadOnly Property ActivityPlan_Audition As Guid?
        Get
            ' Design mode uses the same placeholder Guid as the other Guid columns.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' Nullable result, so a missing record yields null.
                Return Nothing
            Else
                Return customerLK.Audition
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Audition_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_Audition", ret) = True Then Return ret
            ' Key and default caption are both Audition, so the caption stays the same when the
            ' language table has no entry.
            Return XperiosLanguage.GetLanguageString("Audition", "Audition")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In list view the column is hidden while the audition value is null.
                        Return If(ActivityPlan_Audition Is Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.EventID
    <VSEditor("tblActivityPlan", "EventID")>
    Public ReadOnly Property ActivityPlan_EventID As Guid?
        Get
            ' Design-mode placeholder, wrapped in the nullable type.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' A missing record gives a null EventID, which the visibility check below treats
                ' as empty.
                Return Nothing
            Else
                Return customerLK.EventID
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_EventID_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_EventID", ret) = True Then Return ret
            ' Default caption Event ID is used only when neither the hook nor the language table
            ' supplies one.
            Return XperiosLanguage.GetLanguageString("EventID", "Event ID")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In list view a null event ID hides the column. Any value shows it.
                        Return If(ActivityPlan_EventID Is Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.ExamSession
    <VSEditor("tblActivityPlan", "ExamSession")>
    Public ReadOnly Property ActivityPlan_ExamSession As Guid?
        Get
            ' Design-mode placeholder for the nullable exam session.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' Null when there is no linked record.
                Return Nothing
            Else
                Return customerLK.ExamSession
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ExamSession_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_ExamSession", ret) = True Then Return ret
            ' Language key ExamSession, with the default caption Exam Session.
            Return XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In list view a null exam session hides the column.
                        Return If(ActivityPlan_ExamSession Is Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.LinkedToTerms
    <VSEditor("tblActivityPlan", "LinkedToTerms")>
    Public ReadOnly Property ActivityPlan_LinkedToTerms As Boolean
        Get
            ' Design mode shows the flag as unset.
            If Bootstrapper.IsDesignMode Then Return False

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' For a non-nullable Boolean, Nothing is False. A missing record reads the same as
                ' a record with the flag off.
                Return Nothing
            Else
                Return customerLK.LinkedToTerms
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_LinkedToTerms_Label As String
        Get
            Dim ret As String = ""
            ' The hook can replace the caption for the flag column.
            If UserGetLabelDsc("ActivityPlan_LinkedToTerms", ret) = True Then Return ret
            Return XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' A Boolean cannot be empty, so with no hook decision the column is shown
                        ' in list view as well as in the other modes.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.IgnoreBankHolidays
    <VSEditor("tblActivityPlan", "IgnoreBankHolidays")>
    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays As Boolean
        Get
            ' Design mode shows the flag as unset.
            If Bootstrapper.IsDesignMode Then Return False

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' Nothing converts to False, so a missing record and an unset flag look the same
                ' to the view.
                Return Nothing
            Else
                Return customerLK.IgnoreBankHolidays
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_IgnoreBankHolidays", ret) = True Then Return ret
            ' Default caption Ignore Bank Holidays for the key IgnoreBankHolidays.
            Return XperiosLanguage.GetLanguageString("IgnoreBankHolidays", "Ignore Bank Holidays")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Both branches show the column, so only the hook can hide this flag.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.LedgerCode
    <VSEditor("tblActivityPlan", "LedgerCode")>
    Public ReadOnly Property ActivityPlan_LedgerCode As Guid
        Get
            ' Design-mode placeholder for the non-nullable ledger code.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' Nothing becomes the default Guid because the type is not nullable.
                Return Nothing
            Else
                Return customerLK.LedgerCode
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_LedgerCode_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_LedgerCode", ret) = True Then Return ret
            ' Default caption Ledger Code for the key LedgerCode.
            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' The ledger code has no emptiness test. The column is shown in all view
                        ' modes unless the hook hides it, even when no record exists.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.VATCode
    <VSEditor("tblActivityPlan", "VATCode")>
    Public ReadOnly Property ActivityPlan_VATCode As Guid?
        Get
            ' Design-mode placeholder, wrapped in the nullable type.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' A missing record yields a null VAT code.
                Return Nothing
            Else
                Return customerLK.VATCode
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_VATCode_Label As String
        Get
            Dim ret As String = ""
            ' A caption from the hook overrides the language lookup.
            If UserGetLabelDsc("ActivityPlan_VATCode", ret) = True Then Return ret
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In list view a null VAT code hides the column.
                        Return If(ActivityPlan_VATCode Is Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.ActivityDsc (Join)
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ActivityDsc As String
        Get
            ' Join columns return readable placeholder text in design mode, so the designer shows
            ' the field's name in brackets.
            If Bootstrapper.IsDesignMode Then Return "(ActivityDsc Value)"

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' Returns a null string when there is no linked record. The visibility check below
                ' treats this the same as an empty description.
                Return Nothing
            Else
                ' The value is read from the linked record, although the editor attribute above
                ' names the joined table.
                Return customerLK.ActivityDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityDsc_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_ActivityDsc", ret) = True Then Return ret
            ' The key ActivityDsc falls back to the caption Activity, the same default caption the
            ' Activity column uses.
            Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' VB's string equality treats Nothing and "" as equal, so both a missing
                        ' record and an empty description hide the column in list view. A
                        ' description made only of spaces is not equal to "" and still shows it.
                        Return If(ActivityPlan_ActivityDsc = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.ActivityGroupDsc (Join)
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc As String
        Get
            ' Bracketed placeholder text for the designer.
            If Bootstrapper.IsDesignMode Then Return "(ActivityGroupDsc Value)"

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' Null string when there is no linked record.
                Return Nothing
            Else
                Return customerLK.ActivityGroupDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_ActivityGroupDsc", ret) = True Then Return ret
            ' Default caption Activity Group for the key ActivityGroupDsc.
            Return XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In list view, Nothing and "" both hide the column, as with the activity
                        ' description.
                        Return If(ActivityPlan_ActivityGroupDsc = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.ServiceTypeDsc (Join)
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc As String
        Get
            ' Bracketed placeholder text for the designer.
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' Null string when there is no linked record.
                Return Nothing
            Else
                Return customerLK.ServiceTypeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_ServiceTypeDsc", ret) = True Then Return ret
            ' Default caption Service Type for the key ServiceTypeDsc.
            Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In list view, a null or empty service type description hides the column.
                        Return If(ActivityPlan_ServiceTypeDsc = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.ServiceTypeCategory (Join)
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory As Byte?
        Get
            ' Design mode returns the literal 1, converted to the nullable Byte.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' A missing record yields a null category.
                Return Nothing
            Else
                Return customerLK.ServiceTypeCategory
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_ServiceTypeCategory", ret) = True Then Return ret
            ' Default caption Service Type Category for the key ServiceTypeCategory.
            Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' The category is nullable, but list view does not test it, so the column
                        ' is shown even when the value is null.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.DebtorIndividual (Join)
    <VSEditor("tblContact", "DebtorIndividual")>
    Public ReadOnly Property ActivityPlan_DebtorIndividual As Boolean?
        Get
            ' Design mode shows the nullable flag as False.
            If Bootstrapper.IsDesignMode Then Return False

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' Because the type is a nullable Boolean, a missing record gives null rather than
                ' False, unlike the two non-nullable flags above.
                Return Nothing
            Else
                Return customerLK.DebtorIndividual
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorIndividual_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorIndividual", ret) = True Then Return ret
            ' Default caption Debtor Individual for the key DebtorIndividual.
            Return XperiosLanguage.GetLanguageString("DebtorIndividual", "Debtor Individual")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' This nullable flag has no emptiness test either, so it is shown in every
                        ' view mode unless the hook hides it.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.DebtorFirstName (Join)
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorFirstName As String
        Get
            ' Bracketed placeholder text for the designer.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' Null string when there is no linked record.
                Return Nothing
            Else
                Return customerLK.DebtorFirstName
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorFirstName_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorFirstName", ret) = True Then Return ret
            ' Default caption Debtor First Name for the key DebtorFirstName.
            Return XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In list view, a null or empty first name hides the column.
                        Return If(ActivityPlan_DebtorFirstName = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.DebtorLastName (Join)
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorLastName As String
        Get
            ' Bracketed placeholder text for the designer.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' Null string when there is no linked record.
                Return Nothing
            Else
                Return customerLK.DebtorLastName
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLastName_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorLastName", ret) = True Then Return ret
            ' Default caption Debtor Last Name for the key DebtorLastName.
            Return XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In list view, a null or empty last name hides the column.
                        Return If(ActivityPlan_DebtorLastName = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.DebtorContactName (Join)
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorContactName As String
        Get
            ' Bracketed placeholder text for the designer.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' Null string when there is no linked record.
                Return Nothing
            Else
                Return customerLK.DebtorContactName
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorContactName_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorContactName", ret) = True Then Return ret
            ' Default caption Debtor Contact Name for the key DebtorContactName.
            Return XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In list view, a null or empty contact name hides the column.
                        Return If(ActivityPlan_DebtorContactName = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ' ActivityPlan.DebtorAddressLine1 (Join)
    <VSEditor("tblContact", "DebtorAddressLine1", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1 As String
        Get
            ' Bracketed placeholder text for the designer.
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"

            Dim customerLK = ActivityPlan_ActivityPlanLK
            If customerLK Is Nothing Then
                ' Null string when there is no linked record.
                Return Nothing
            Else
                Return customerLK.DebtorAddressLine1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first debtor address line, taken from the hook when it answers True and
    ''' otherwise from the language table.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorAddressLine1", ret) = True Then Return ret
            Return XperiosLanguage.GetLanguageString("DebtorAddressLine1", "Debtor Address Line 1")
        End Get
    End Property

#End Region

End Class
