' Presents one post record of a select-by-parent-post list as a bindable row over a
' ZendevioPost_SelectByParentPostModel, linked to a
' ZendevioPost_SelectByParentPostViewModelCollection. The constructor stores the collection and
' may add the row to its VmList; the model is assigned afterwards through ItemModel. Field getters
' return a fixed sample in design mode, an empty value when no model is loaded, and otherwise the
' model's value. Setters pass the value to ChangePropertyValue and notify on a real change. They
' then flag the model, the row and, for attached rows, the collection as modified, and record the
' prior value. Companion properties ask user hooks first and fall back to defaults.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ZendevioPost_SelectByParentPostViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base ParentListCollection. The field setters reach the collection through
    ''' this property to set its Modified flag, and the constructor uses it to add the row to
    ''' VmList, so it has to resolve to a collection whenever Attached is True.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As ZendevioPost_SelectByParentPostViewModelCollection
        Get
            ' DirectCast throws InvalidCastException if the base collection is any other type, and
            ' yields Nothing when no collection was set.
            Return DirectCast(MyBase.ParentListCollection, ZendevioPost_SelectByParentPostViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed access to the record behind the row. While it is Nothing, every field getter outside
    ''' design mode returns its empty value (0, Nothing or the default Date), and every field setter
    ''' returns without changing, notifying or flagging anything.
    ''' </summary>
    Public Overloads Property ItemModel As Zendevio.Models.ZendevioPost_SelectByParentPostModel
        Get
            ' ItemModelBase must hold a ZendevioPost_SelectByParentPostModel or Nothing, otherwise
            ' this cast throws. Every wrapper property below reads and writes through it.
            Return DirectCast(MyBase.ItemModelBase, Zendevio.Models.ZendevioPost_SelectByParentPostModel)
        End Get
        Set(value As Zendevio.Models.ZendevioPost_SelectByParentPostModel)
            ' This setter only stores the record in the base. It raises no notification of its own
            ' and sets no modified flag, so bound fields refresh only through whatever the base
            ' does on that assignment.
            MyBase.ItemModelBase = value
        End Set
    End Property

#Region "Read Only Properties"
    ''' <summary>
    ''' Display text for AdultClassificationScore. The score's setter raises a change for this name
    ''' on each real change, so bindings re-read it then.
    ''' </summary>
    Public ReadOnly Property AdultClassificationScore_Formatted As String
        Get
            Dim _Formatted As String = ""
            ' A True result from UserGetFormattedValue means the override text has come back in
            ' _Formatted and is used as it stands. Otherwise the score goes through String.Format
            ' with no format provider, which uses the current culture rather than the UI culture
            ' used for dates. So 0.5 shows as "0.5" or as "0,5", depending on that culture's
            ' decimal separator.
            If Not UserGetFormattedValue("AdultClassificationScore", _Formatted) Then
                ' Traced: in design mode the score reads as 1, so this yields "1"; with no model
                ' it reads as 0 and yields "0"; with a model it formats the model's Single as it
                ' stands, with no rounding or fixed number of decimals.
                _Formatted = String.Format("{0}", AdultClassificationScore)
            End If
            Return _Formatted
        End Get
    End Property

    ''' <summary>
    ''' Whether the LastReply field is shown. The LastReply setter and LastReply_IsChecked both
    ''' raise a change for this name, so a binding re-reads it when the value appears or goes away.
    ''' </summary>
    Public ReadOnly Property LastReply_Visible As Boolean
        Get
            ' UserCodeCheckVisibility decides per field. DontDisplay hides the field and Display
            ' shows it. DisplayExc_DefaultorNullOrZero hides it only in the filtered view mode,
            ' and only when the value is unset; every other view mode shows it. Any other result
            ' hides it.
            Select Case UserCodeCheckVisibility("LastReply")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' For a Guid?, Is Nothing only tests for a missing value, so any Guid that
                        ' is present shows.
                        If LastReply Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Reached for any CheckVisibilityEnum value other than the three handled above. A
                ' new member added to that enum therefore hides this field, and every other field
                ' in the class, until each Select Case gains a branch for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Whether the MemberRole field is shown, keyed on the literal "MemberRole" for the visibility
    ''' hook. Each visibility property passes its own field name this way, so the literal must match
    ''' the key the hook expects.
    ''' </summary>
    Public ReadOnly Property MemberRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MemberRole")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    ' In every view mode except filtered, DisplayExc_DefaultorNullOrZero acts like
                    ' Display, so the value test below is reached only in filtered mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Only a role of exactly 0 hides the field; any other role, including a
                        ' negative one, shows.
                        If MemberRole = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Display text for MembershipStarted. The date's setter raises a change for this name, and
    ''' MembershipStarted_IsChecked goes through that setter, so the text refreshes on both paths.
    ''' In design mode the sample date gives "01-Jan-00" under an English UI culture.
    ''' </summary>
    Public ReadOnly Property MembershipStarted_Formatted As String
        Get
            Dim _Formatted As String = ""
            ' An override from the hook wins even when no date is set, so in that case the hook
            ' alone decides the text.
            If Not UserGetFormattedValue("MembershipStarted", _Formatted) Then
                ' No date gives an empty string rather than a formatted default.
                If MembershipStarted.HasValue Then
                    ' Two-digit day, month abbreviation from the current UI culture, and two-digit
                    ' year. The time of day is dropped, and years a century apart produce the same
                    ' text.
                    _Formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", MembershipStarted)
                End If
            End If
            Return _Formatted
        End Get
    End Property

    ''' <summary>
    ''' Whether MembershipStarted is shown. Both the MembershipStarted setter and
    ''' MembershipStarted_IsChecked raise a change for this name.
    ''' </summary>
    Public ReadOnly Property MembershipStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MembershipStarted")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Only a missing date hides the field; any date that is present shows,
                        ' however old.
                        If MembershipStarted Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Display text for PostDateTime, refreshed through the PostDateTime setter's notification for
    ''' this name.
    ''' </summary>
    Public ReadOnly Property PostDateTime_Formatted As String
        Get
            Dim _Formatted As String = ""
            ' There is no HasValue check here: PostDateTime can't be Nothing, so it is always
            ' formatted.
            If Not UserGetFormattedValue("PostDateTime", _Formatted) Then
                ' An unset PostDateTime shows as its default date, "01-Jan-01" under an English UI
                ' culture.
                _Formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PostDateTime)
            End If
            Return _Formatted
        End Get
    End Property

    ''' <summary>
    ''' Traced: in design mode PostDateTime reads as the converted sample, not the default Date, so
    ''' the filtered rule shows the field. With no model it reads as the default Date and, in
    ''' filtered mode, the field is hidden.
    ''' </summary>
    Public ReadOnly Property PostDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostDateTime")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' PostDateTime isn't nullable, so comparing it with Nothing compares it
                        ' with Date's default value, midnight of 1 January in year 1. Only that
                        ' exact value hides it.
                        If PostDateTime = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Traced: with no model PostDislikesCnt reads as 0, so under DisplayExc_DefaultorNullOrZero in
    ''' filtered mode this returns False. In design mode it reads as 1 and returns True.
    ''' </summary>
    Public ReadOnly Property PostDislikesCnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostDislikesCnt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' For an Integer, = Nothing is the same test as = 0.
                        If PostDislikesCnt = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same zero-hides rule as PostDislikesCnt_Visible, applied to PostLikesCnt under the hook key
    ''' "PostLikesCnt".
    ''' </summary>
    Public ReadOnly Property PostLikesCnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostLikesCnt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' A count of 0 hides the field in filtered mode; any other count,
                        ' including a negative one, shows.
                        If PostLikesCnt = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Whether PostParent is shown. The PostParent setter and PostParent_IsChecked both raise a
    ''' change for this name.
    ''' </summary>
    Public ReadOnly Property PostParent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostParent")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Only a missing parent hides the field in filtered mode.
                        If PostParent Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Whether PostStatus is shown. In design mode PostStatus reads as 1, so the field shows there
    ''' unless the hook returns DontDisplay or an unhandled result.
    ''' </summary>
    Public ReadOnly Property PostStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostStatus")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' For an Integer, = Nothing means 0, so a status of 0 counts as unset and
                        ' hides the field in filtered mode.
                        If PostStatus = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Display text for RacyClassificationScore. The racy score's setter raises a change for this
    ''' name, so bindings refresh it after a real change.
    ''' </summary>
    Public ReadOnly Property RacyClassificationScore_Formatted As String
        Get
            Dim _Formatted As String = ""
            If Not UserGetFormattedValue("RacyClassificationScore", _Formatted) Then
                ' Same rule as the adult score: a user override wins; otherwise the current
                ' culture sets the decimal separator, so 0.25 shows as "0.25" or "0,25".
                _Formatted = String.Format("{0}", RacyClassificationScore)
            End If
            Return _Formatted
        End Get
    End Property

    ''' <summary>
    ''' Whether Rating1Cnt is shown. Each of the five rating counts has its own copy of this rule,
    ''' differing only in the field it reads and the hook key it passes.
    ''' </summary>
    Public ReadOnly Property Rating1Cnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating1Cnt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' = Nothing on an Integer compares with 0, so a rating count of zero is
                        ' treated as unset.
                        If Rating1Cnt = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same zero-hides rule as Rating1Cnt_Visible, reading Rating2Cnt and passing the hook key
    ''' "Rating2Cnt".
    ''' </summary>
    Public ReadOnly Property Rating2Cnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating2Cnt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Traced: in filtered mode a Rating2Cnt of 0 returns False and 7 returns
                        ' True. With no model the count reads as 0, so the field is hidden.
                        If Rating2Cnt = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same zero-hides rule as Rating1Cnt_Visible, reading Rating3Cnt under the key "Rating3Cnt".
    ''' </summary>
    Public ReadOnly Property Rating3Cnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating3Cnt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' = Nothing on this Integer is a test for 0, so only a zero count hides
                        ' the field.
                        If Rating3Cnt = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same zero-hides rule as the other rating counts, reading Rating4Cnt under the key
    ''' "Rating4Cnt".
    ''' </summary>
    Public ReadOnly Property Rating4Cnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating4Cnt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Only a count of exactly 0 hides the field here; any other value shows,
                        ' negative ones included.
                        If Rating4Cnt = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same zero-hides rule as the other rating counts, reading Rating5Cnt under the key
    ''' "Rating5Cnt".
    ''' </summary>
    Public ReadOnly Property Rating5Cnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating5Cnt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' In design mode Rating5Cnt reads as 1, so this test fails and the field
                        ' shows.
                        If Rating5Cnt = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Whether RepliesCnt is shown, by the same zero-hides rule as the rating counts.
    ''' </summary>
    Public ReadOnly Property RepliesCnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepliesCnt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' A post with no replies, or a row with no model, reads as 0 here and is
                        ' hidden in filtered mode.
                        If RepliesCnt = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Display text for ReportDateTime. Its setter raises a change for this name, and
    ''' ReportDateTime_IsChecked goes through that setter, so checking the box puts today's date
    ''' into this text.
    ''' </summary>
    Public ReadOnly Property ReportDateTime_Formatted As String
        Get
            Dim _Formatted As String = ""
            ' An override from the hook is used even when the report date is missing.
            If Not UserGetFormattedValue("ReportDateTime", _Formatted) Then
                ' An empty string is returned when there is no report date.
                If ReportDateTime.HasValue Then
                    ' The nullable is passed as it stands. Once HasValue is True it boxes as its
                    ' Date, which then takes the dd-MMM-yy pattern in the current UI culture.
                    _Formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportDateTime)
                End If
            End If
            Return _Formatted
        End Get
    End Property

    ''' <summary>
    ''' Whether ReportDateTime is shown. Both its setter and ReportDateTime_IsChecked raise a change
    ''' for this name.
    ''' </summary>
    Public ReadOnly Property ReportDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportDateTime")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' A missing report date hides the field in filtered mode; any date that is
                        ' present shows.
                        If ReportDateTime Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Whether ReportedBy is shown. The ReportedBy setter and ReportedBy_IsChecked both raise a
    ''' change for this name.
    ''' </summary>
    Public ReadOnly Property ReportedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportedBy")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Only a missing reporter hides the field.
                        If ReportedBy Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Display text for ReportReviewedDateTime. It is refreshed through the review date's setter,
    ''' which ReportReviewedDateTime_IsChecked also goes through.
    ''' </summary>
    Public ReadOnly Property ReportReviewedDateTime_Formatted As String
        Get
            Dim _Formatted As String = ""
            ' An override from the hook is used even when no review date is set.
            If Not UserGetFormattedValue("ReportReviewedDateTime", _Formatted) Then
                ' An empty string is returned when the report has not been reviewed.
                If ReportReviewedDateTime.HasValue Then
                    ' Same dd-MMM-yy pattern in the UI culture as the other dates, so the time of
                    ' review is not shown.
                    _Formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportReviewedDateTime)
                End If
            End If
            Return _Formatted
        End Get
    End Property

    ''' <summary>
    ''' Whether ReportReviewedDateTime is shown. Its setter and ReportReviewedDateTime_IsChecked
    ''' both raise a change for this name.
    ''' </summary>
    Public ReadOnly Property ReportReviewedDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportReviewedDateTime")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Only a missing review date hides the field.
                        If ReportReviewedDateTime Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Whether ZendevioGroup is shown. The ZendevioGroup setter and ZendevioGroup_IsChecked both
    ''' raise a change for this name.
    ''' </summary>
    Public ReadOnly Property ZendevioGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioGroup")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Only a missing group hides the field.
                        If ZendevioGroup Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The identifier's value is never read here, so only the hook's result decides whether
    ''' ZendevioID is shown.
    ''' </summary>
    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    ' Unlike the other fields, both branches show, so ZendevioID is hidden only by
                    ' DontDisplay or an unrecognised result.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' As with ZendevioID_Visible, the value of ZendevioPost plays no part; only the hook's result
    ''' matters.
    ''' </summary>
    Public ReadOnly Property ZendevioPost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioPost")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    ' Both branches show, so ZendevioPost is hidden only by DontDisplay or an
                    ' unrecognised result.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Constructor"
    ''' <summary>
    ''' Attach True marks the row as attached, so every field setter later also flags the collection
    ''' as modified, and it adds the row to the collection's VmList. Attach False only keeps the
    ''' collection for lookups, and setters then flag just the model and the row.
    ''' </summary>
    Public Sub New(ParentCollection As ZendevioPost_SelectByParentPostViewModelCollection, Attach As Boolean)
        ' In design mode the row is never attached and ParentListCollection stays unset.
        ' ParentCollection and both parent view-model properties then return Nothing.
        MyBase.New()
        If Not (Bootstrapper.IsDesignMode) Then
            ' Stored even when Attach is False, so a detached row still reaches
            ' ParentUpdateableViewModel and ParentContainerViewModel through it.
            MyBase.ParentListCollection = ParentCollection
            ' Attached is set before the VmList add, so the flag is already True for anything that
            ' reads it while reacting to the add.
            Attached = Attach
            ' The row is added to the collection's VmList before ItemTypeDsc is set and
            ' InitialiseViewModel runs, so anything reacting to the add sees a row that is not yet
            ' initialised. If Attach is True and the collection is Nothing, this line throws.
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' Set before InitialiseViewModel so that the item type is already in place during
        ' initialisation.
        Me.ItemTypeDsc = "ZendevioPost_SelectByParentPosts"
        ' This constructor assigns no model. Callers set ItemModel afterwards, as the design-mode
        ' property below does through ItemModelBase.
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Sample row for design surfaces, built around a new, empty
    ''' ZendevioPost_SelectByParentPostModel.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioPost_SelectByParentPostViewModel_DesignMode As ZendevioPost_SelectByParentPostViewModel
        Get
            ' The getter builds a new instance on every read. Outside design mode it attaches the
            ' sample row to a fresh collection that nothing else holds; in design mode the attach
            ' step is skipped.
            Dim _ZendevioPost_SelectByParentPostViewModel As New ZendevioPost_SelectByParentPostViewModel(New ZendevioPost_SelectByParentPostViewModelCollection, True)
            ' Assigned through ItemModelBase after construction, because the constructor takes no
            ' model.
            _ZendevioPost_SelectByParentPostViewModel.ItemModelBase = New Zendevio.Models.ZendevioPost_SelectByParentPostModel
            Return _ZendevioPost_SelectByParentPostViewModel
        End Get
    End Property

#End Region

#Region "View Model Properties"
    Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            ' Detached and design-mode rows have no collection, so callers get Nothing here and
            ' must check for it.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            ' Read from the collection on each access, so the row reports whichever parent the
            ' collection holds at that moment.
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            ' Same rule as ParentUpdateableViewModel: with no collection the container is Nothing.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            ' Also read from the collection on each access, like the updateable parent.
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region "View Model Commands"

#End Region

#Region "Model Property wrappers"

    ''' <summary>
    ''' Every field wrapper below follows this pattern. The getter checks design mode first, then a
    ''' missing model, and then reads the model. The setter skips a missing model, passes the
    ''' model's property and the new value to ChangePropertyValue, and raises notifications on a
    ''' True result. It then sets the modified flags and records the prior value. The VSEditor
    ''' attribute names the table and column for the field.
    ''' </summary>
    <VSEditor("tblZendevioPost", "AdultClassificationScore")>
    Public Property AdultClassificationScore As Single
        Get
            ' In design mode every getter returns a fixed sample value and never touches the
            ' model. With no model, numeric fields read as 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return 0
            Else
                Return Me.ItemModel.AdultClassificationScore
            End If
        End Get
        Set(value As Single)
            ' With no model the assignment is dropped silently: no notification is raised and no
            ' modified flag is set.
            If Me.ItemModel IsNot Nothing Then
                ' The prior value is read before ChangePropertyValue so that PropertyModified
                ' below gets the value as it was before this assignment.
                Dim _AdultClassificationScore As Single = Me.ItemModel.AdultClassificationScore
                ' ChangePropertyValue receives the model's property, the new value and the field
                ' name. Its Boolean result is the only gate on the two notifications.
                If Me.ChangePropertyValue(Me.ItemModel.AdultClassificationScore, value, "AdultClassificationScore") Then
                    ' AdultClassificationScore_Formatted is built from this value, so it is
                    ' notified too.
                    RaisePropertyChanged("AdultClassificationScore")
                    RaisePropertyChanged("AdultClassificationScore_Formatted")
                End If
                ' Everything from here on runs on every assignment, not only when
                ' ChangePropertyValue reports a change. Assigning an equal value therefore still
                ' marks the model, the parent collection (when attached) and this row as modified,
                ' and still records a PropertyModified entry.
                Me.ItemModel.MarkAsModified()
                ' Only an attached row passes its modified flag up to the parent collection. A
                ' detached row changes only its own flag and the model's flag.
                If Attached Then
                    ' Relies on ParentCollection resolving whenever Attached is True. Outside
                    ' design mode the constructor sets both together, so a row attached there has
                    ' a collection here.
                    Me.ParentCollection.Modified = True
                End If
                ' Row-level flag, set for attached and detached rows alike.
                MyBase.Modified = True
                ' Records the field name with the value captured before ChangePropertyValue ran.
                ' Every setter here passes True as the third argument.
                MyBase.PropertyModified("AdultClassificationScore", _AdultClassificationScore, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the adult score field. Every field in this class has a label property built the
    ''' same way, keyed on its own name with a spaced English default.
    ''' </summary>
    Public ReadOnly Property AdultClassificationScore_Label As String
        Get
            Dim OverrideLabel As String = ""
            ' If UserGetLabelDsc returns True, OverrideLabel is returned as it stands, even when
            ' empty. Otherwise the localized string for the key is used, with the English text as
            ' its default.
            If Not UserGetLabelDsc("AdultClassificationScore", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("AdultClassificationScore", "Adult Classification Score")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Traced: with no model the score reads as 0 and, in filtered mode, the field is hidden. In
    ''' design mode it reads as 1 and shows.
    ''' </summary>
    Public ReadOnly Property AdultClassificationScore_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdultClassificationScore")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' For a Single, = Nothing compares with 0, so only an exact zero score
                        ' hides the field. A small non-zero score such as 0.0001 still shows.
                        If AdultClassificationScore = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Prompt for the adult score field. Every field has a tooltip property of this same shape,
    ''' keyed on its own name.
    ''' </summary>
    Public ReadOnly Property AdultClassificationScore_ToolTip As String
        Get
            Dim OverrideToolTip As String
            ' The hook is consulted on every read, so a change in what it returns shows up the
            ' next time a binding reads the tooltip.
            OverrideToolTip = UserDefinedToolTip("AdultClassificationScore")
            ' An empty override and a Nothing override are treated alike by VB's =, and both fall
            ' back to the fixed English prompt. Unlike labels, this prompt is not passed through
            ' ZendevioLanguage.
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter AdultClassificationScore"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' The getter returns Nothing both when no model is loaded and when the model holds no value,
    ''' so callers can't tell those two cases apart from the result alone.
    ''' </summary>
    <VSEditor("tblZendevioPost", "LastReply")>
    Public Property LastReply As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                ' The model's nullable value is passed through unchanged; this branch only spells
                ' out the Nothing case.
                If Me.ItemModel.LastReply Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.LastReply
                End If
            End If
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue, so the record below gets the value as it
                ' stood before this assignment.
                Dim _LastReply As Guid? = Me.ItemModel.LastReply
                If Me.ChangePropertyValue(Me.ItemModel.LastReply, value, "LastReply") Then
                    ' LastReply_Visible depends on LastReply, so it is notified along with it.
                    RaisePropertyChanged("LastReply")
                    RaisePropertyChanged("LastReply_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                ' Records the previous nullable value, which may be Nothing.
                MyBase.PropertyModified("LastReply", _LastReply, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for LastReply, taken from the label hook or from the localized "LastReply" text.
    ''' </summary>
    Public ReadOnly Property LastReply_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("LastReply", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("LastReply", "Last Reply")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of LastReply. Its setter assigns through the LastReply setter, so the
    ''' assignment is dropped when no model is loaded, while the notifications and record at the end
    ''' of the setter still run.
    ''' </summary>
    Public Property LastReply_IsChecked As Boolean
        Get
            ' Checked means a LastReply value is present.
            Return Not LastReply Is Nothing
        End Get
        Set(value As Boolean)
            ' Read before LastReply is assigned, so the record below holds the state from before
            ' this call.
            Dim _IsChecked As Boolean = Not LastReply Is Nothing
            If value = False Then
                LastReply = Nothing
            Else
                LastReply = Nothing
            End If
            ' Raised after the LastReply assignment, whatever value was passed, together with the
            ' PropertyModified record.
            RaisePropertyChanged("LastReply_IsChecked")
            RaisePropertyChanged("LastReply_Visible")
            MyBase.PropertyModified("LastReply_IsChecked", _IsChecked, True)
        End Set
    End Property


    ''' <summary>
    ''' Same tooltip fallback as the adult score, keyed on "LastReply".
    ''' </summary>
    Public ReadOnly Property LastReply_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("LastReply")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter LastReply"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' The setter does not check length against MaxLength; the limit is only declared on the
    ''' attribute.
    ''' </summary>
    <VSEditor("", "MediaHeaders", MaxLength:=10000)>
    Public Property MediaHeaders As String
        Get
            ' Design mode gets fixed placeholder text. That text is non-empty, so
            ' MediaHeaders_Visible shows the field there.
            If Bootstrapper.IsDesignMode Then
                Return "(MediaHeaders Value)"
            ElseIf Me.ItemModel Is Nothing Then
                ' With no model the getter returns Nothing, which the visibility rule treats like
                ' "" and hides in filtered mode.
                Return Nothing
            Else
                Return Me.ItemModel.MediaHeaders
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so this setter can't clear the field back to Nothing;
            ' assign an empty string to clear it. The same check also drops the assignment when
            ' there is no model.
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then
                Exit Property
            End If
            ' Captured before ChangePropertyValue, so the record below holds the old text, which
            ' can itself be Nothing.
            Dim _MediaHeaders As String = Me.ItemModel.MediaHeaders
            If Me.ChangePropertyValue(Me.ItemModel.MediaHeaders, value, "MediaHeaders") Then
                RaisePropertyChanged("MediaHeaders")
                ' MediaHeaders_Visible depends on this text in filtered mode, so it is refreshed
                ' with it.
                RaisePropertyChanged("MediaHeaders_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            ' Reached only for a non-Nothing value with a model loaded; the early exit above skips
            ' every flag.
            MyBase.PropertyModified("MediaHeaders", _MediaHeaders, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption for MediaHeaders, taken from the label hook or from the localized "MediaHeaders"
    ''' text.
    ''' </summary>
    Public ReadOnly Property MediaHeaders_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("MediaHeaders", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("MediaHeaders", "Media Headers")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Whether MediaHeaders is shown. The MediaHeaders setter raises a change for this name on a
    ''' real change.
    ''' </summary>
    Public ReadOnly Property MediaHeaders_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MediaHeaders")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' VB's = treats a Nothing string as equal to "", so both a missing value
                        ' and an empty MediaHeaders hide the field in filtered mode.
                        If MediaHeaders = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same tooltip fallback as the other fields, keyed on "MediaHeaders".
    ''' </summary>
    Public ReadOnly Property MediaHeaders_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("MediaHeaders")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter MediaHeaders"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' The attribute names the tblZendevioGroupMember table, not tblZendevioPost like the post
    ''' fields.
    ''' </summary>
    <VSEditor("tblZendevioGroupMember", "MemberRole")>
    Public Property MemberRole As Integer
        Get
            ' The design sample is 1, and a missing model gives 0, which is the value
            ' MemberRole_Visible treats as unset.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return 0
            Else
                Return Me.ItemModel.MemberRole
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                ' Old role captured for the PropertyModified record.
                Dim _MemberRole As Integer = Me.ItemModel.MemberRole
                If Me.ChangePropertyValue(Me.ItemModel.MemberRole, value, "MemberRole") Then
                    RaisePropertyChanged("MemberRole")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("MemberRole", _MemberRole, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for MemberRole, with "Member Role" as the default text.
    ''' </summary>
    Public ReadOnly Property MemberRole_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("MemberRole", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("MemberRole", "Member Role")
            End If
            Return OverrideLabel
        End Get
    End Property


    Public ReadOnly Property MemberRole_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("MemberRole")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter MemberRole"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Like MemberRole, this field comes from tblZendevioGroupMember according to its attribute.
    ''' </summary>
    <VSEditor("tblZendevioGroupMember", "MembershipStarted")>
    Public Property MembershipStarted As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample is a string that VB converts to Date implicitly.
                Return "01-Jan-2000"
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                ' The model's nullable date is returned as it stands; Nothing stays Nothing.
                If Me.ItemModel.MembershipStarted Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.MembershipStarted
                End If
            End If
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                ' Old date captured before the change, for the record below.
                Dim _MembershipStarted As Date? = Me.ItemModel.MembershipStarted
                If Me.ChangePropertyValue(Me.ItemModel.MembershipStarted, value, "MembershipStarted") Then
                    RaisePropertyChanged("MembershipStarted")
                    ' Both the formatted text and the visibility depend on this date, so both are
                    ' refreshed.
                    RaisePropertyChanged("MembershipStarted_Formatted")
                    RaisePropertyChanged("MembershipStarted_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("MembershipStarted", _MembershipStarted, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for MembershipStarted, taken from the label hook or from the localized
    ''' "MembershipStarted" text.
    ''' </summary>
    Public ReadOnly Property MembershipStarted_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("MembershipStarted", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("MembershipStarted", "Membership Started")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of MembershipStarted. Its setter assigns through the MembershipStarted setter,
    ''' so with no model the date assignment is dropped while the checkbox notifications and record
    ''' still run.
    ''' </summary>
    Public Property MembershipStarted_IsChecked As Boolean
        Get
            Return Not MembershipStarted Is Nothing
        End Get
        Set(value As Boolean)
            ' The old checked state is captured for PropertyModified before the date changes.
            Dim _IsChecked As Boolean = Not MembershipStarted Is Nothing
            ' Unchecking clears the date. Checking sets today's local date at midnight and
            ' replaces any existing date, even when the box was already checked.
            If value = False Then
                MembershipStarted = Nothing
            Else
                ' Example: checking the box at 14:30 stores that day at 00:00, and
                ' MembershipStarted_Formatted then shows the day, the month abbreviation and a
                ' two-digit year.
                MembershipStarted = Date.Now.Date
            End If
            ' The date setter has already raised its own notifications and set the modified flags;
            ' these lines add the checkbox-specific ones. PropertyModified is recorded even when
            ' the checked state did not change.
            RaisePropertyChanged("MembershipStarted_IsChecked")
            RaisePropertyChanged("MembershipStarted_Visible")
            MyBase.PropertyModified("MembershipStarted_IsChecked", _IsChecked, True)
        End Set
    End Property


    Public ReadOnly Property MembershipStarted_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("MembershipStarted")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter MembershipStarted"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Unlike the nullable dates, PostDateTime can't be Nothing. An unset value is therefore the
    ''' default Date, which PostDateTime_Formatted shows and PostDateTime_Visible tests for.
    ''' </summary>
    <VSEditor("tblZendevioPost", "PostDateTime")>
    Public Property PostDateTime As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' The string sample becomes a Date through VB's implicit conversion, which parses
                ' it with the current culture's rules.
                Return "01-Jan-2000"
            ElseIf Me.ItemModel Is Nothing Then
                ' With no model PostDateTime reads as the default Date, which the visibility rule
                ' treats as unset.
                Return Nothing
            Else
                Return Me.ItemModel.PostDateTime
            End If
        End Get
        Set(value As Date)
            If Me.ItemModel IsNot Nothing Then
                ' Old date captured for the record below.
                Dim _PostDateTime As Date = Me.ItemModel.PostDateTime
                If Me.ChangePropertyValue(Me.ItemModel.PostDateTime, value, "PostDateTime") Then
                    RaisePropertyChanged("PostDateTime")
                    ' The formatted text is refreshed with the value. The visibility rule reads
                    ' the same value.
                    RaisePropertyChanged("PostDateTime_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("PostDateTime", _PostDateTime, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for PostDateTime, with "Post Date Time" as the default text.
    ''' </summary>
    Public ReadOnly Property PostDateTime_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("PostDateTime", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("PostDateTime", "Post Date Time")
            End If
            Return OverrideLabel
        End Get
    End Property


    Public ReadOnly Property PostDateTime_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("PostDateTime")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter PostDateTime"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Integer wrapper. The design sample is 1, and a missing model gives 0, which
    ''' PostDislikesCnt_Visible treats as unset.
    ''' </summary>
    <VSEditor("tblZendevioPost", "PostDislikesCnt")>
    Public Property PostDislikesCnt As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return 0
            Else
                Return Me.ItemModel.PostDislikesCnt
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                ' Old count captured for the record below.
                Dim _PostDislikesCnt As Integer = Me.ItemModel.PostDislikesCnt
                If Me.ChangePropertyValue(Me.ItemModel.PostDislikesCnt, value, "PostDislikesCnt") Then
                    RaisePropertyChanged("PostDislikesCnt")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("PostDislikesCnt", _PostDislikesCnt, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PostDislikesCnt_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("PostDislikesCnt", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("PostDislikesCnt", "Post Dislikes Cnt")
            End If
            Return OverrideLabel
        End Get
    End Property


    Public ReadOnly Property PostDislikesCnt_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("PostDislikesCnt")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter PostDislikesCnt"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' The setter does not truncate or check the length; MaxLength 1 is only declared on the
    ''' attribute.
    ''' </summary>
    <VSEditor("", "PostLiked", MaxLength:=1)>
    Public Property PostLiked As String
        Get
            ' Design mode returns placeholder text. It is non-empty, so PostLiked_Visible shows
            ' the field there.
            If Bootstrapper.IsDesignMode Then
                Return "(PostLiked Value)"
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.PostLiked
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so PostLiked can only be changed to another string,
            ' including "".
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then
                Exit Property
            End If
            ' Old value captured before ChangePropertyValue for the record below.
            Dim _PostLiked As String = Me.ItemModel.PostLiked
            If Me.ChangePropertyValue(Me.ItemModel.PostLiked, value, "PostLiked") Then
                RaisePropertyChanged("PostLiked")
            End If
            Me.ItemModel.MarkAsModified()
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            ' Records the old text, which may be Nothing if the model never held a value.
            MyBase.PropertyModified("PostLiked", _PostLiked, True)
        End Set
    End Property

    Public ReadOnly Property PostLiked_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("PostLiked", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("PostLiked", "Post Liked")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Whether PostLiked is shown. With no model PostLiked reads as Nothing, and the filtered rule
    ''' then hides it.
    ''' </summary>
    Public ReadOnly Property PostLiked_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostLiked")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Both a Nothing and an empty PostLiked hide the field, because VB's
                        ' string = treats them alike.
                        If PostLiked = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PostLiked_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("PostLiked")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter PostLiked"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Integer wrapper. The design sample is 1, a missing model gives 0, and PostLikesCnt_Visible
    ''' hides 0 in filtered mode.
    ''' </summary>
    <VSEditor("tblZendevioPost", "PostLikesCnt")>
    Public Property PostLikesCnt As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return 0
            Else
                Return Me.ItemModel.PostLikesCnt
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                ' Old count captured for the record below.
                Dim _PostLikesCnt As Integer = Me.ItemModel.PostLikesCnt
                If Me.ChangePropertyValue(Me.ItemModel.PostLikesCnt, value, "PostLikesCnt") Then
                    RaisePropertyChanged("PostLikesCnt")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("PostLikesCnt", _PostLikesCnt, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PostLikesCnt_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("PostLikesCnt", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("PostLikesCnt", "Post Likes Cnt")
            End If
            Return OverrideLabel
        End Get
    End Property


    Public ReadOnly Property PostLikesCnt_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("PostLikesCnt")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter PostLikesCnt"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid wrapper. Nothing means no parent, and the getter also returns Nothing when no
    ''' model is loaded.
    ''' </summary>
    <VSEditor("tblZendevioPost", "PostParent")>
    Public Property PostParent As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                ' The model's nullable parent is returned unchanged; Nothing stays Nothing.
                If Me.ItemModel.PostParent Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.PostParent
                End If
            End If
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                ' Old parent captured before ChangePropertyValue; it may be Nothing.
                Dim _PostParent As Guid? = Me.ItemModel.PostParent
                If Me.ChangePropertyValue(Me.ItemModel.PostParent, value, "PostParent") Then
                    RaisePropertyChanged("PostParent")
                    ' PostParent_Visible depends on whether a parent is present, so it is notified
                    ' with the value.
                    RaisePropertyChanged("PostParent_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("PostParent", _PostParent, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PostParent_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("PostParent", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("PostParent", "Post Parent")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of PostParent. Its setter assigns through the PostParent setter, which drops
    ''' the assignment when no model is loaded, while the notifications and record below still run.
    ''' </summary>
    Public Property PostParent_IsChecked As Boolean
        Get
            ' Checked means a parent value is present.
            Return Not PostParent Is Nothing
        End Get
        Set(value As Boolean)
            ' State captured before PostParent is assigned, for the record below.
            Dim _IsChecked As Boolean = Not PostParent Is Nothing
            If value = False Then
                PostParent = Nothing
            Else
                PostParent = Nothing
            End If
            ' Raised after the PostParent assignment, whatever value was passed.
            RaisePropertyChanged("PostParent_IsChecked")
            RaisePropertyChanged("PostParent_Visible")
            MyBase.PropertyModified("PostParent_IsChecked", _IsChecked, True)
        End Set
    End Property


    Public ReadOnly Property PostParent_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("PostParent")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter PostParent"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Integer wrapper. The design sample is 1 and a missing model gives 0; PostStatus_Visible
    ''' counts a status of 0 as unset.
    ''' </summary>
    <VSEditor("tblZendevioPost", "PostStatus")>
    Public Property PostStatus As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return 0
            Else
                Return Me.ItemModel.PostStatus
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                ' Old status captured for the record below.
                Dim _PostStatus As Integer = Me.ItemModel.PostStatus
                If Me.ChangePropertyValue(Me.ItemModel.PostStatus, value, "PostStatus") Then
                    RaisePropertyChanged("PostStatus")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("PostStatus", _PostStatus, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PostStatus_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("PostStatus", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("PostStatus", "Post Status")
            End If
            Return OverrideLabel
        End Get
    End Property


    Public ReadOnly Property PostStatus_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("PostStatus")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter PostStatus"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Single wrapper of the same shape as AdultClassificationScore, with a design sample of 1 and
    ''' 0 when no model is loaded.
    ''' </summary>
    <VSEditor("tblZendevioPost", "RacyClassificationScore")>
    Public Property RacyClassificationScore As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return 0
            Else
                Return Me.ItemModel.RacyClassificationScore
            End If
        End Get
        Set(value As Single)
            If Me.ItemModel IsNot Nothing Then
                ' Old score captured for the record below.
                Dim _RacyClassificationScore As Single = Me.ItemModel.RacyClassificationScore
                If Me.ChangePropertyValue(Me.ItemModel.RacyClassificationScore, value, "RacyClassificationScore") Then
                    RaisePropertyChanged("RacyClassificationScore")
                    ' The formatted score is refreshed along with the value.
                    RaisePropertyChanged("RacyClassificationScore_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("RacyClassificationScore", _RacyClassificationScore, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RacyClassificationScore_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("RacyClassificationScore", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("RacyClassificationScore", "Racy Classification Score")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Traced: with no model the score reads as 0 and is hidden in filtered mode. In design mode it
    ''' reads as 1 and shows.
    ''' </summary>
    Public ReadOnly Property RacyClassificationScore_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RacyClassificationScore")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Only an exact zero score hides the field in filtered mode.
                        If RacyClassificationScore = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RacyClassificationScore_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("RacyClassificationScore")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter RacyClassificationScore"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Integer wrapper for the first rating count, with a design sample of 1 and 0 when no model is
    ''' loaded. The other four rating counts repeat this exactly and differ only in the field name.
    ''' </summary>
    <VSEditor("tblZendevioPost", "Rating1Cnt")>
    Public Property Rating1Cnt As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return 0
            Else
                Return Me.ItemModel.Rating1Cnt
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                ' Old count captured for the record below.
                Dim _Rating1Cnt As Integer = Me.ItemModel.Rating1Cnt
                If Me.ChangePropertyValue(Me.ItemModel.Rating1Cnt, value, "Rating1Cnt") Then
                    RaisePropertyChanged("Rating1Cnt")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("Rating1Cnt", _Rating1Cnt, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Rating1Cnt_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("Rating1Cnt", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("Rating1Cnt", "Rating 1Cnt")
            End If
            Return OverrideLabel
        End Get
    End Property


    Public ReadOnly Property Rating1Cnt_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("Rating1Cnt")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter Rating1Cnt"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Same wrapper as Rating1Cnt, for Rating2Cnt.
    ''' </summary>
    <VSEditor("tblZendevioPost", "Rating2Cnt")>
    Public Property Rating2Cnt As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return 0
            Else
                Return Me.ItemModel.Rating2Cnt
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim _Rating2Cnt As Integer = Me.ItemModel.Rating2Cnt
                If Me.ChangePropertyValue(Me.ItemModel.Rating2Cnt, value, "Rating2Cnt") Then
                    RaisePropertyChanged("Rating2Cnt")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("Rating2Cnt", _Rating2Cnt, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Rating2Cnt_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("Rating2Cnt", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("Rating2Cnt", "Rating 2Cnt")
            End If
            Return OverrideLabel
        End Get
    End Property


    Public ReadOnly Property Rating2Cnt_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("Rating2Cnt")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter Rating2Cnt"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Same wrapper as Rating1Cnt, for Rating3Cnt.
    ''' </summary>
    <VSEditor("tblZendevioPost", "Rating3Cnt")>
    Public Property Rating3Cnt As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return 0
            Else
                Return Me.ItemModel.Rating3Cnt
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim _Rating3Cnt As Integer = Me.ItemModel.Rating3Cnt
                If Me.ChangePropertyValue(Me.ItemModel.Rating3Cnt, value, "Rating3Cnt") Then
                    RaisePropertyChanged("Rating3Cnt")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("Rating3Cnt", _Rating3Cnt, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Rating3Cnt_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("Rating3Cnt", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("Rating3Cnt", "Rating 3Cnt")
            End If
            Return OverrideLabel
        End Get
    End Property


    Public ReadOnly Property Rating3Cnt_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("Rating3Cnt")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter Rating3Cnt"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Same wrapper as Rating1Cnt, for Rating4Cnt.
    ''' </summary>
    <VSEditor("tblZendevioPost", "Rating4Cnt")>
    Public Property Rating4Cnt As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return 0
            Else
                Return Me.ItemModel.Rating4Cnt
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim _Rating4Cnt As Integer = Me.ItemModel.Rating4Cnt
                If Me.ChangePropertyValue(Me.ItemModel.Rating4Cnt, value, "Rating4Cnt") Then
                    RaisePropertyChanged("Rating4Cnt")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("Rating4Cnt", _Rating4Cnt, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Rating4Cnt_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("Rating4Cnt", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("Rating4Cnt", "Rating 4Cnt")
            End If
            Return OverrideLabel
        End Get
    End Property


    Public ReadOnly Property Rating4Cnt_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("Rating4Cnt")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter Rating4Cnt"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Same wrapper as Rating1Cnt, for Rating5Cnt.
    ''' </summary>
    <VSEditor("tblZendevioPost", "Rating5Cnt")>
    Public Property Rating5Cnt As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return 0
            Else
                Return Me.ItemModel.Rating5Cnt
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim _Rating5Cnt As Integer = Me.ItemModel.Rating5Cnt
                If Me.ChangePropertyValue(Me.ItemModel.Rating5Cnt, value, "Rating5Cnt") Then
                    RaisePropertyChanged("Rating5Cnt")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("Rating5Cnt", _Rating5Cnt, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Rating5Cnt_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("Rating5Cnt", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("Rating5Cnt", "Rating 5Cnt")
            End If
            Return OverrideLabel
        End Get
    End Property


    Public ReadOnly Property Rating5Cnt_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("Rating5Cnt")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter Rating5Cnt"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Integer wrapper for RepliesCnt. The design sample is 1, and a missing model gives 0, which
    ''' RepliesCnt_Visible treats as unset.
    ''' </summary>
    <VSEditor("tblZendevioPost", "RepliesCnt")>
    Public Property RepliesCnt As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel Is Nothing Then
                Return 0
            Else
                Return Me.ItemModel.RepliesCnt
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim _RepliesCnt As Integer = Me.ItemModel.RepliesCnt
                If Me.ChangePropertyValue(Me.ItemModel.RepliesCnt, value, "RepliesCnt") Then
                    RaisePropertyChanged("RepliesCnt")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("RepliesCnt", _RepliesCnt, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RepliesCnt_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("RepliesCnt", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("RepliesCnt", "Replies Cnt")
            End If
            Return OverrideLabel
        End Get
    End Property


    Public ReadOnly Property RepliesCnt_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("RepliesCnt")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter RepliesCnt"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Nullable date wrapper. The design-mode string becomes a Date through VB's implicit
    ''' conversion, parsed with the current culture.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ReportDateTime")>
    Public Property ReportDateTime As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                If Me.ItemModel.ReportDateTime Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.ReportDateTime
                End If
            End If
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                ' Old report date captured; it may be Nothing.
                Dim _ReportDateTime As Date? = Me.ItemModel.ReportDateTime
                If Me.ChangePropertyValue(Me.ItemModel.ReportDateTime, value, "ReportDateTime") Then
                    RaisePropertyChanged("ReportDateTime")
                    ' Both the formatted date and the visibility depend on this value, so both are
                    ' refreshed.
                    RaisePropertyChanged("ReportDateTime_Formatted")
                    RaisePropertyChanged("ReportDateTime_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("ReportDateTime", _ReportDateTime, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReportDateTime_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("ReportDateTime", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("ReportDateTime", "Report Date Time")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of ReportDateTime. Its setter assigns through the ReportDateTime setter, so
    ''' the date and the modified flags follow that setter, and nothing changes in the model when
    ''' none is loaded.
    ''' </summary>
    Public Property ReportDateTime_IsChecked As Boolean
        Get
            ' Checked means a report date is present.
            Return Not ReportDateTime Is Nothing
        End Get
        Set(value As Boolean)
            ' State read before ReportDateTime is assigned, for the record below.
            Dim _IsChecked As Boolean = Not ReportDateTime Is Nothing
            ' Unchecking clears the report date. Checking stamps today's local date at midnight
            ' and overwrites any existing date.
            If value = False Then
                ReportDateTime = Nothing
            Else
                ' Example: checking the box at 09:15 stores that day at 00:00, and
                ' ReportDateTime_Formatted then shows it in dd-MMM-yy form.
                ReportDateTime = Date.Now.Date
            End If
            ' Raised on every assignment, including re-checking a box that was already checked.
            RaisePropertyChanged("ReportDateTime_IsChecked")
            RaisePropertyChanged("ReportDateTime_Visible")
            MyBase.PropertyModified("ReportDateTime_IsChecked", _IsChecked, True)
        End Set
    End Property


    Public ReadOnly Property ReportDateTime_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("ReportDateTime")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter ReportDateTime"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 255 is declared on the attribute; the setter does not enforce it.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ReportDsc", MaxLength:=255)>
    Public Property ReportDsc As String
        Get
            ' The design placeholder text is non-empty, so ReportDsc_Visible shows the field in
            ' design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(ReportDsc Value)"
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.ReportDsc
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; to clear the report text, assign "".
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then
                Exit Property
            End If
            ' Old report text captured. It can be Nothing even though this setter never stores
            ' Nothing.
            Dim _ReportDsc As String = Me.ItemModel.ReportDsc
            If Me.ChangePropertyValue(Me.ItemModel.ReportDsc, value, "ReportDsc") Then
                RaisePropertyChanged("ReportDsc")
            End If
            Me.ItemModel.MarkAsModified()
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("ReportDsc", _ReportDsc, True)
        End Set
    End Property

    Public ReadOnly Property ReportDsc_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("ReportDsc", OverrideLabel) Then
                ' The key ReportDsc has the default text "Report", not a spaced form of the key.
                Return ZendevioLanguage.GetLanguageString("ReportDsc", "Report")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Whether ReportDsc is shown. With no model ReportDsc reads as Nothing, and the filtered rule
    ''' then hides it.
    ''' </summary>
    Public ReadOnly Property ReportDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Nothing and "" both hide ReportDsc under the filtered rule.
                        If ReportDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReportDsc_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("ReportDsc")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter ReportDsc"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid wrapper for the reporter. Nothing means no reporter, and it is also what the
    ''' getter returns when no model is loaded.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ReportedBy")>
    Public Property ReportedBy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                If Me.ItemModel.ReportedBy Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.ReportedBy
                End If
            End If
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                ' Old reporter captured; it may be Nothing.
                Dim _ReportedBy As Guid? = Me.ItemModel.ReportedBy
                If Me.ChangePropertyValue(Me.ItemModel.ReportedBy, value, "ReportedBy") Then
                    RaisePropertyChanged("ReportedBy")
                    ' ReportedBy_Visible depends on whether a reporter is present.
                    RaisePropertyChanged("ReportedBy_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("ReportedBy", _ReportedBy, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReportedBy_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("ReportedBy", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("ReportedBy", "Reported By")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of ReportedBy. Assigning it goes through the ReportedBy setter, and the
    ''' notifications and record below run afterwards in every case.
    ''' </summary>
    Public Property ReportedBy_IsChecked As Boolean
        Get
            ' Checked means a reporter value is present.
            Return Not ReportedBy Is Nothing
        End Get
        Set(value As Boolean)
            ' Captured before ReportedBy is assigned.
            Dim _IsChecked As Boolean = Not ReportedBy Is Nothing
            If value = False Then
                ReportedBy = Nothing
            Else
                ReportedBy = Nothing
            End If
            RaisePropertyChanged("ReportedBy_IsChecked")
            RaisePropertyChanged("ReportedBy_Visible")
            MyBase.PropertyModified("ReportedBy_IsChecked", _IsChecked, True)
        End Set
    End Property


    Public ReadOnly Property ReportedBy_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("ReportedBy")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter ReportedBy"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 255 is declared on the attribute only; the setter below passes text of any length
    ''' to ChangePropertyValue.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ReportReviewComments", MaxLength:=255)>
    Public Property ReportReviewComments As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design placeholder is non-empty, so ReportReviewComments_Visible shows the
                ' field in design mode.
                Return "(ReportReviewComments Value)"
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.ReportReviewComments
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; to clear the review comments, assign "".
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then
                Exit Property
            End If
            ' Old comments captured for the record below; they may be Nothing.
            Dim _ReportReviewComments As String = Me.ItemModel.ReportReviewComments
            If Me.ChangePropertyValue(Me.ItemModel.ReportReviewComments, value, "ReportReviewComments") Then
                RaisePropertyChanged("ReportReviewComments")
            End If
            Me.ItemModel.MarkAsModified()
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("ReportReviewComments", _ReportReviewComments, True)
        End Set
    End Property

    Public ReadOnly Property ReportReviewComments_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("ReportReviewComments", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("ReportReviewComments", "Report Review Comments")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' With no model the comments read as Nothing, and the filtered rule then hides them.
    ''' </summary>
    Public ReadOnly Property ReportReviewComments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportReviewComments")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Nothing and "" both hide the comments under the filtered rule.
                        If ReportReviewComments = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReportReviewComments_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("ReportReviewComments")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter ReportReviewComments"
            End If
            Return OverrideToolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable date wrapper for the review date. Nothing means not reviewed, and the getter also
    ''' returns Nothing when no model is loaded.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ReportReviewedDateTime")>
    Public Property ReportReviewedDateTime As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                If Me.ItemModel.ReportReviewedDateTime Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.ReportReviewedDateTime
                End If
            End If
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                ' Old review date captured; it may be Nothing.
                Dim _ReportReviewedDateTime As Date? = Me.ItemModel.ReportReviewedDateTime
                If Me.ChangePropertyValue(Me.ItemModel.ReportReviewedDateTime, value, "ReportReviewedDateTime") Then
                    RaisePropertyChanged("ReportReviewedDateTime")
                    ' The formatted date and the visibility both depend on the review date.
                    RaisePropertyChanged("ReportReviewedDateTime_Formatted")
                    RaisePropertyChanged("ReportReviewedDateTime_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("ReportReviewedDateTime", _ReportReviewedDateTime, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReportReviewedDateTime_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("ReportReviewedDateTime", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("ReportReviewedDateTime", "Report Reviewed Date Time")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of ReportReviewedDateTime. It is routed through that property's setter, so the
    ''' date, the formatted text and the modified flags stay in step.
    ''' </summary>
    Public Property ReportReviewedDateTime_IsChecked As Boolean
        Get
            ' Checked means a review date is present.
            Return Not ReportReviewedDateTime Is Nothing
        End Get
        Set(value As Boolean)
            ' State read before the review date is assigned.
            Dim _IsChecked As Boolean = Not ReportReviewedDateTime Is Nothing
            ' Unchecking clears the review date. Checking stamps today's local date at midnight
            ' and replaces any existing date.
            If value = False Then
                ReportReviewedDateTime = Nothing
            Else
                ' Example: checking the box in the afternoon stores that day at 00:00, and
                ' ReportReviewedDateTime_Formatted then shows only the day, the month and a
                ' two-digit year.
                ReportReviewedDateTime = Date.Now.Date
            End If
            ' These run even when the checked state is unchanged; the date setter above has
            ' already flagged the row as modified.
            RaisePropertyChanged("ReportReviewedDateTime_IsChecked")
            RaisePropertyChanged("ReportReviewedDateTime_Visible")
            MyBase.PropertyModified("ReportReviewedDateTime_IsChecked", _IsChecked, True)
        End Set
    End Property


    Public ReadOnly Property ReportReviewedDateTime_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("ReportReviewedDateTime")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter ReportReviewedDateTime"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid wrapper for the group. The getter returns Nothing both when no model is loaded
    ''' and when there is no group.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ZendevioGroup")>
    Public Property ZendevioGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                If Me.ItemModel.ZendevioGroup Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.ZendevioGroup
                End If
            End If
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                ' Old group captured; it may be Nothing.
                Dim _ZendevioGroup As Guid? = Me.ItemModel.ZendevioGroup
                If Me.ChangePropertyValue(Me.ItemModel.ZendevioGroup, value, "ZendevioGroup") Then
                    RaisePropertyChanged("ZendevioGroup")
                    ' ZendevioGroup_Visible depends on whether a group is present.
                    RaisePropertyChanged("ZendevioGroup_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("ZendevioGroup", _ZendevioGroup, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioGroup_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("ZendevioGroup", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("ZendevioGroup", "Zendevio Group")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of ZendevioGroup. The assignment goes through the ZendevioGroup setter, and
    ''' the notifications and record below run afterwards whatever value was passed.
    ''' </summary>
    Public Property ZendevioGroup_IsChecked As Boolean
        Get
            ' Checked means a group value is present.
            Return Not ZendevioGroup Is Nothing
        End Get
        Set(value As Boolean)
            ' Captured before ZendevioGroup is assigned.
            Dim _IsChecked As Boolean = Not ZendevioGroup Is Nothing
            If value = False Then
                ZendevioGroup = Nothing
            Else
                ZendevioGroup = Nothing
            End If
            RaisePropertyChanged("ZendevioGroup_IsChecked")
            RaisePropertyChanged("ZendevioGroup_Visible")
            MyBase.PropertyModified("ZendevioGroup_IsChecked", _IsChecked, True)
        End Set
    End Property


    Public ReadOnly Property ZendevioGroup_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("ZendevioGroup")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter ZendevioGroup"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Non-nullable Guid wrapper. With no model the getter returns Nothing, which for Guid is the
    ''' type's default value rather than a missing one.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ZendevioID")>
    Public Property ZendevioID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.ZendevioID
            End If
        End Get
        Set(value As Guid)
            ' The same dirty-marking as the other setters applies here, even when the identifier
            ' is unchanged.
            If Me.ItemModel IsNot Nothing Then
                ' Old identifier captured for the record below.
                Dim _ZendevioID As Guid = Me.ItemModel.ZendevioID
                If Me.ChangePropertyValue(Me.ItemModel.ZendevioID, value, "ZendevioID") Then
                    RaisePropertyChanged("ZendevioID")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("ZendevioID", _ZendevioID, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for ZendevioID, with "Zendevio ID" as the default text.
    ''' </summary>
    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("ZendevioID", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
            End If
            Return OverrideLabel
        End Get
    End Property


    Public ReadOnly Property ZendevioID_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("ZendevioID")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter ZendevioID"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' The attribute names the tblZendevioContact table for this field.
    ''' </summary>
    <VSEditor("tblZendevioContact", "ZendevioName", MaxLength:=50)>
    Public Property ZendevioName As String
        Get
            ' The design placeholder is non-empty, so ZendevioName_Visible shows the field in
            ' design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(ZendevioName Value)"
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.ZendevioName
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; to clear the name, assign "".
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then
                Exit Property
            End If
            ' Old name captured; it may be Nothing.
            Dim _ZendevioName As String = Me.ItemModel.ZendevioName
            If Me.ChangePropertyValue(Me.ItemModel.ZendevioName, value, "ZendevioName") Then
                RaisePropertyChanged("ZendevioName")
                ' ZendevioName_Visible depends on this text, so it is refreshed with it.
                RaisePropertyChanged("ZendevioName_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("ZendevioName", _ZendevioName, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioName_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("ZendevioName", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("ZendevioName", "Zendevio Name")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' With no model the name reads as Nothing, and the filtered rule then hides it. The
    ''' ZendevioName setter refreshes this property on a real change.
    ''' </summary>
    Public ReadOnly Property ZendevioName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioName")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Nothing and "" both hide the name under the filtered rule.
                        If ZendevioName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioName_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("ZendevioName")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter ZendevioName"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' Non-nullable Guid wrapper. As for ZendevioID, a missing model gives the type's default
    ''' value.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ZendevioPost")>
    Public Property ZendevioPost As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.ZendevioPost
            End If
        End Get
        Set(value As Guid)
            ' As with ZendevioID, an equal value still marks the row and the model as modified.
            If Me.ItemModel IsNot Nothing Then
                ' Old value captured for the record below.
                Dim _ZendevioPost As Guid = Me.ItemModel.ZendevioPost
                If Me.ChangePropertyValue(Me.ItemModel.ZendevioPost, value, "ZendevioPost") Then
                    RaisePropertyChanged("ZendevioPost")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("ZendevioPost", _ZendevioPost, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioPost_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("ZendevioPost", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("ZendevioPost", "Zendevio Post")
            End If
            Return OverrideLabel
        End Get
    End Property


    Public ReadOnly Property ZendevioPost_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("ZendevioPost")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter ZendevioPost"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 4000 is declared on the attribute only; this setter passes any length through.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ZendevioPostDetail", MaxLength:=4000)>
    Public Property ZendevioPostDetail As String
        Get
            ' The design placeholder is non-empty, so ZendevioPostDetail_Visible shows the field
            ' there.
            If Bootstrapper.IsDesignMode Then
                Return "(ZendevioPostDetail Value)"
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.ZendevioPostDetail
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; to clear the detail text, assign "".
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then
                Exit Property
            End If
            ' Old detail text captured; it may be Nothing.
            Dim _ZendevioPostDetail As String = Me.ItemModel.ZendevioPostDetail
            If Me.ChangePropertyValue(Me.ItemModel.ZendevioPostDetail, value, "ZendevioPostDetail") Then
                RaisePropertyChanged("ZendevioPostDetail")
            End If
            Me.ItemModel.MarkAsModified()
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("ZendevioPostDetail", _ZendevioPostDetail, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioPostDetail_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("ZendevioPostDetail", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("ZendevioPostDetail", "Zendevio Post Detail")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' With no model the detail reads as Nothing, and the filtered rule then hides it.
    ''' </summary>
    Public ReadOnly Property ZendevioPostDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioPostDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Nothing and "" both hide the detail text under the filtered rule.
                        If ZendevioPostDetail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioPostDetail_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("ZendevioPostDetail")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter ZendevioPostDetail"
            End If
            Return OverrideToolTip
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 100 is declared on the attribute only; the setter does not check it.
    ''' </summary>
    <VSEditor("tblZendevioPost", "ZendevioPostName", MaxLength:=100)>
    Public Property ZendevioPostName As String
        Get
            ' The design placeholder is non-empty, so ZendevioPostName_Visible shows the field
            ' there.
            If Bootstrapper.IsDesignMode Then
                Return "(ZendevioPostName Value)"
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.ZendevioPostName
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; to clear the post name, assign "".
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then
                Exit Property
            End If
            ' Old post name captured; it may be Nothing.
            Dim _ZendevioPostName As String = Me.ItemModel.ZendevioPostName
            If Me.ChangePropertyValue(Me.ItemModel.ZendevioPostName, value, "ZendevioPostName") Then
                RaisePropertyChanged("ZendevioPostName")
            End If
            Me.ItemModel.MarkAsModified()
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("ZendevioPostName", _ZendevioPostName, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioPostName_Label As String
        Get
            Dim OverrideLabel As String = ""
            If Not UserGetLabelDsc("ZendevioPostName", OverrideLabel) Then
                Return ZendevioLanguage.GetLanguageString("ZendevioPostName", "Zendevio Post Name")
            End If
            Return OverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' With no model the post name reads as Nothing, and the filtered rule then hides it.
    ''' </summary>
    Public ReadOnly Property ZendevioPostName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioPostName")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayExc_DefaultorNullOrZero
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.filtered Then
                        ' Nothing and "" both hide the post name under the filtered rule.
                        If ZendevioPostName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same tooltip fallback as the other fields, keyed on "ZendevioPostName".
    ''' </summary>
    Public ReadOnly Property ZendevioPostName_ToolTip As String
        Get
            Dim OverrideToolTip As String
            OverrideToolTip = UserDefinedToolTip("ZendevioPostName")
            If OverrideToolTip = "" Then
                OverrideToolTip = "Enter ZendevioPostName"
            End If
            Return OverrideToolTip
        End Get
    End Property

#End Region

End Class
