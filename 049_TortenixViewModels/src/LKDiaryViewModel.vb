' Wraps one diary entry model for data binding. Each field gets three read-only properties: a
' value, a label and a visibility flag, plus formatted text for the date fields. Every value
' getter reads from LKDiaryModel, or returns a fixed literal in design mode or when no model is
' loaded. The visibility getters reuse those value getters, so in design mode the fields with a
' Regular check are shown. The only way this class loads a model is GetItem: it fetches the entry
' through DiaryProxy and assigns LKDiaryModel, and the getters read that model on every access.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels

''' <summary>
''' Binds one diary record to the view. It builds on the base view model's user hooks
''' (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and exposes the members
''' required by ILKDiaryViewModel.
''' </summary>
Public Class LKDiaryViewModel
    Inherits LKBaseViewModel
    Implements ILKDiaryViewModel
#Region "Model Properties"
    ''' <summary>
    ''' Holds the loaded record that every value getter below reads on each access; it stays Nothing
    ''' until GetItem succeeds or a caller assigns it.
    ''' </summary>
    Public Property LKDiaryModel As LKDiaryModel Implements ILKDiaryViewModel.LKDiaryModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested before the null check, so a designer surface gets the parsed
            ' GUID even when a model has been assigned.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDiaryModel.ID
        End Get
    End Property
#End Region
#Region "Regular Properties"
    Public ReadOnly Property DiaryID_Label As String
        Get
            ' A user hook gets the first chance to supply the label into sLabel; the initial "" is
            ' what the hook sees before it runs.
            Dim sLabel As String = ""
            ' Only when the hook returns False does the label fall back to GetTextString, keyed by
            ' the field name with a readable default. The key strings are literals, so renaming a
            ' property does not rename its text key.
            If Not UserGetLabelDsc("DiaryID", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("DiaryID", "Diary ID")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property DiaryID_Visible As Boolean
        Get
            ' Visibility comes from a per-field hook. Forced_Hide and Forced_Show override
            ' everything, and Regular means the field's own rule applies; for DiaryID that rule is
            ' simply to show it.
            Select Case UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    Return True
                ' Any enum value other than the three handled above hides the field, so a newly
                ' added visibility state hides every field until these Select blocks learn about
                ' it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Owner As Guid Implements ILKDiaryViewModel.Owner
        Get
            ' Same guard as ID: design mode or no model yields the parsed GUID; otherwise the
            ' model's Owner is returned as is.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDiaryModel.Owner
        End Get
    End Property
    Public ReadOnly Property Owner_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Owner", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Owner", "Owner")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Owner_Visible As Boolean
        Get
            ' Owner has no emptiness rule under Regular, so it shows even when the model holds an
            ' empty GUID.
            Select Case UserCodeCheckVisibility("Owner")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Subject As String Implements ILKDiaryViewModel.Subject
        Get
            ' In design mode or with no model the getter returns a non-empty literal, which makes
            ' Subject_Visible return True under Regular in the designer.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return "(Subject Value)"
            Return LKDiaryModel.Subject
        End Get
    End Property
    Public ReadOnly Property Subject_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Subject", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Subject", "Subject")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' In Visual Basic, comparing a string with "" through = also treats Nothing as
                    ' equal, so a Subject that is Nothing or empty is hidden under Regular.
                    If Subject = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Location As String Implements ILKDiaryViewModel.Location
        Get
            ' Returns a literal when there is no model, so Location_Visible shows the field then;
            ' a loaded model's Location is passed through unchanged.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return "(Location Value)"
            Return LKDiaryModel.Location
        End Get
    End Property
    Public ReadOnly Property Location_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Location", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Location", "Location")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Location_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Location")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' Like Subject, a Nothing or empty Location hides the field under Regular;
                    ' Forced_Show still displays it blank.
                    If Location = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SubLocation As String Implements ILKDiaryViewModel.SubLocation
        Get
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return "(SubLocation Value)"
            Return LKDiaryModel.SubLocation
        End Get
    End Property
    Public ReadOnly Property SubLocation_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("SubLocation", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("SubLocation", "Sub Location")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property SubLocation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubLocation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' Hides an empty or Nothing SubLocation under Regular, independently of
                    ' whether Location is shown.
                    If SubLocation = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Description As String Implements ILKDiaryViewModel.Description
        Get
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return "(Description Value)"
            Return LKDiaryModel.Description
        End Get
    End Property
    Public ReadOnly Property Description_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Description", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Description", "Description")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Description_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' A Description of Nothing or "" hides the field under Regular;
                    ' whitespace-only text is not empty here and still shows.
                    If Description = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactCategory As Integer Implements ILKDiaryViewModel.ContactCategory
        Get
            ' Returns 1 in design mode or with no model, so the zero check in
            ' ContactCategory_Visible lets the field show in the designer.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return 1
            Return LKDiaryModel.ContactCategory
        End Get
    End Property
    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactCategory", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' Zero is treated as "no category" and hides the field under Regular; any
                    ' other value, negative included, shows it.
                    If ContactCategory = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear As Guid? Implements ILKDiaryViewModel.ActivityPlanYear
        Get
            ' In design mode or with no model the nullable result always has a value, so
            ' ActivityPlanYear_Visible shows the field under Regular.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Passes the model's nullable through, so a missing year reaches the view as Nothing
            ' rather than as a default GUID.
            If LKDiaryModel.ActivityPlanYear.HasValue Then
                Return LKDiaryModel.ActivityPlanYear
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' Visibility depends only on HasValue, not on which GUID is stored.
                    If Not ActivityPlanYear.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SessionNo As Integer Implements ILKDiaryViewModel.SessionNo
        Get
            ' Design mode and a missing model both yield 1, which keeps SessionNo_Visible true
            ' under Regular.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return 1
            Return LKDiaryModel.SessionNo
        End Get
    End Property
    Public ReadOnly Property SessionNo_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("SessionNo", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("SessionNo", "Session No")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' A SessionNo of 0 hides the field under Regular; for example, a model with
                    ' SessionNo 3 shows it.
                    If SessionNo = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ParentSessionNo As Integer Implements ILKDiaryViewModel.ParentSessionNo
        Get
            ' Yields 1 without a model so the zero check below passes in the designer.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return 1
            Return LKDiaryModel.ParentSessionNo
        End Get
    End Property
    Public ReadOnly Property ParentSessionNo_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ParentSessionNo", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ParentSessionNo", "Parent Session No")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ParentSessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ParentSessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' A ParentSessionNo of 0 hides the field under Regular, so a session with no
                    ' parent shows no parent number.
                    If ParentSessionNo = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Duration As Integer Implements ILKDiaryViewModel.Duration
        Get
            ' Returns 1 in design mode or without a model; a loaded model's Duration is returned
            ' unchanged, in whatever unit the model stores it.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return 1
            Return LKDiaryModel.Duration
        End Get
    End Property
    Public ReadOnly Property Duration_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Duration", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Duration", "Duration")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' A zero Duration hides the field under Regular; AllDayEvent does not affect
                    ' this check.
                    If Duration = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property StartDateTime As Date? Implements ILKDiaryViewModel.StartDateTime
        Get
            ' CDate parses this literal using the current culture's rules, and the result has a
            ' value, so StartDateTime_Visible shows in the designer.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return CDate("01-Jan-2000")
            If LKDiaryModel.StartDateTime.HasValue Then
                Return LKDiaryModel.StartDateTime
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' A user hook may supply the whole formatted text into sFormatted; the built-in
            ' formatting runs only when the hook returns False.
            If Not UserGetFormattedValue("StartDateTime", sFormatted) Then
                ' Without a value the formatted text stays "" rather than a formatted default
                ' date.
                If StartDateTime.HasValue Then
                    ' Formats with the current UI culture, so month abbreviations follow the
                    ' user's UI language; for example, 1 January 2000 under an English culture
                    ' becomes "01-Jan-00". The time part is dropped.
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
                End If
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("StartDateTime", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("StartDateTime", "Start Date Time")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' Under Regular a missing start date hides the field; the formatted text would
                    ' be "" in that case anyway.
                    If Not StartDateTime.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VenueRoom As Guid? Implements ILKDiaryViewModel.VenueRoom
        Get
            ' Same design-time rule as the other nullable GUID fields: the result always has a
            ' value there, so VenueRoom_Visible shows it.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiaryModel.VenueRoom.HasValue Then
                Return LKDiaryModel.VenueRoom
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property VenueRoom_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VenueRoom", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("VenueRoom", "Venue Room")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VenueRoom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueRoom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' VenueRoom is hidden under Regular when the model has no value.
                    If Not VenueRoom.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TaskResult As Guid? Implements ILKDiaryViewModel.TaskResult
        Get
            ' In design mode or with no model the result has a value, so TaskResult_Visible shows
            ' the field in the designer.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiaryModel.TaskResult.HasValue Then
                Return LKDiaryModel.TaskResult
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property TaskResult_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("TaskResult", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("TaskResult", "Task Result")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TaskResult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' Hidden under Regular when the model's TaskResult has no value.
                    If Not TaskResult.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AllDayEvent As Boolean Implements ILKDiaryViewModel.AllDayEvent
        Get
            ' Without a model this returns False, but AllDayEvent_Visible does not depend on the
            ' value, so the field still shows.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return False
            Return LKDiaryModel.AllDayEvent
        End Get
    End Property
    Public ReadOnly Property AllDayEvent_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("AllDayEvent", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("AllDayEvent", "All Day Event")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property AllDayEvent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllDayEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' Boolean fields have no empty state, so Regular always shows them; only the
                    ' hook can hide AllDayEvent.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Reminder As Boolean Implements ILKDiaryViewModel.Reminder
        Get
            ' Returns False in design mode or with no model; otherwise it returns the model's
            ' flag.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return False
            Return LKDiaryModel.Reminder
        End Get
    End Property
    Public ReadOnly Property Reminder_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Reminder", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Reminder", "Reminder")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Reminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Reminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' Regular shows Reminder whether it is True or False;
                    ' ReminderMinutesBeforeStart_Visible is not tied to this flag.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReminderMinutesBeforeStart As Integer Implements ILKDiaryViewModel.ReminderMinutesBeforeStart
        Get
            ' Yields 1 in design mode or without a model, so the minutes field shows in the
            ' designer.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return 1
            Return LKDiaryModel.ReminderMinutesBeforeStart
        End Get
    End Property
    Public ReadOnly Property ReminderMinutesBeforeStart_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ReminderMinutesBeforeStart", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ReminderMinutesBeforeStart", "Reminder Minutes Before Start")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ReminderMinutesBeforeStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReminderMinutesBeforeStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' Zero minutes hides the field under Regular, even when Reminder is True; for
                    ' example, Reminder True with 15 minutes shows it.
                    If ReminderMinutesBeforeStart = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PayClaimProcessed As Date? Implements ILKDiaryViewModel.PayClaimProcessed
        Get
            ' CDate parses the literal with current-culture rules; the non-null result makes
            ' PayClaimProcessed_Visible true in the designer.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return CDate("01-Jan-2000")
            If LKDiaryModel.PayClaimProcessed.HasValue Then
                Return LKDiaryModel.PayClaimProcessed
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property PayClaimProcessed_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' The user hook gets the first chance to format this date; built-in formatting runs
            ' only if the hook returns False.
            If Not UserGetFormattedValue("PayClaimProcessed", sFormatted) Then
                If PayClaimProcessed.HasValue Then
                    ' Uses the same dd-MMM-yy pattern and UI culture as StartDateTime_Formatted,
                    ' so both dates render alike, for example "01-Jan-00".
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PayClaimProcessed)
                End If
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property PayClaimProcessed_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("PayClaimProcessed", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("PayClaimProcessed", "Pay Claim Processed")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PayClaimProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayClaimProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' A missing processed date hides the field under Regular.
                    If Not PayClaimProcessed.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RegisterKey As Guid? Implements ILKDiaryViewModel.RegisterKey
        Get
            ' In design mode or with no model the nullable always has a value, so
            ' RegisterKey_Visible shows in the designer.
            If Bootstrapper.isDesignMode OrElse LKDiaryModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiaryModel.RegisterKey.HasValue Then
                Return LKDiaryModel.RegisterKey
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property RegisterKey_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("RegisterKey", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("RegisterKey", "Register Key")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property RegisterKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Forced_Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Regular
                    ' Under Regular, RegisterKey is shown only when the model holds a value.
                    If Not RegisterKey.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Additional Properties"
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Assigning to the property name sets the getter's return value. GetAbbrv is consulted
            ' first.
            AbbrvDsc = GetAbbrv()
            ' An empty result from GetAbbrv falls back to an abbreviation built from DisplayName;
            ' since the fallback compares against "", a Nothing result also falls back.
            If AbbrvDsc = "" Then
                AbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Returns whatever GetDisplayName produces, recomputed on every read.
            DisplayName = GetDisplayName()
        End Get
    End Property
#End Region
#Region "GetItem Methods"
    ''' <summary>
    ''' Loads one diary entry by key and makes it the model that every getter above reads. The ID
    ''' parameter shadows the ID property inside this method.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        ' A new proxy is created for each call; no instance is kept on the view model.
        Dim oDiarySvc As New DiaryProxy
        Dim oRep As ServerLKModelReplyContext(Of LKDiaryModel)
        ' Awaits the lookup, passing the requested key and False as the second argument.
        oRep = Await oDiarySvc.DiaryLookupItemAsync(ID, False)
        ' On failure the reply is converted and returned, and LKDiaryModel is left unchanged, so
        ' any previously loaded record remains bound.
        If oRep.Success = False Then Return oRep.ToServerReplyContext
        With Me
            ' The model is assigned only after a successful lookup.
            .LKDiaryModel = oRep.Model
        End With
        ' Success is reported with a fresh ServerReplyContext rather than the proxy's reply.
        Return New ServerReplyContext
    End Function
#End Region
#Region "GetList Methods"
#End Region
End Class
