' Exposes read-only display fields for two looked-up records on the diary view model: one is read
' through OriginalDiaryID_DiaryLK and the other through EventDelegate_EventDelegateLK. Each field
' comes as a group of getters. The value getter reads the lookup object, or returns a fixed sample
' when IsDesignMode is set. The _Formatted, _Label and _Visible companions first ask a user-code
' hook, keyed by the field's full name, and fall back to built-in text or rules only when the hook
' declines. Nothing is cached or stored here, so every read recomputes from the current lookup
' object.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModel

#Region "OriginalDiaryID"

    ''' <summary>
    ''' Visibility is decided in three tiers. An explicit Hide or Show from the user-code hook wins
    ''' outright. With Notspecified, only list view inspects the data, so detail-style views show
    ''' the field even when it is empty. In list view this duration is compared with 0. A missing
    ''' Single? makes that comparison Nothing, which If treats as not true, so only a stored 0 hides
    ''' the field and a null duration stays visible.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Worked example: a stored value of 0 returns False and hides the field. A
                        ' value of 1.5 falls through to True. A null value also falls through to
                        ' True, because the lifted comparison yields Nothing rather than True.
                        If OriginalDiaryID_ContactTimeBand1Duration = 0 Then Return False
                    End If
                    Return True
                ' Any verdict from the hook other than the three named values lands here and hides
                ' the field. Adding a new enum member therefore hides every field until this
                ' Select handles it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is read from the diary lookup on every access. Design mode returns 1 so a designer
    ''' has a number to render. A missing lookup yields Nothing rather than 0, so callers can tell
    ''' "no linked diary" apart from a zero duration.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")> _
    Public ReadOnly Property OriginalDiaryID_ContactTimeBand2Duration As Single?
        Get
            If IsDesignMode Then Return 1
            Dim _lk As LKDiaryViewModel = OriginalDiaryID_DiaryLK
            If _lk Is Nothing Then Return Nothing
            Return _lk.ContactTimeBand2Duration
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ContactTimeBand2Duration_Formatted As String
        Get
            Dim _value As String = ""
            ' When the hook does not supply text, String.Format with "{0}" renders a null Single?
            ' as an empty string. A value is rendered with the current culture's default number
            ' format: for example, 2.5 becomes "2.5" or "2,5" depending on the culture.
            If UserGetFormattedValue("OriginalDiaryID_ContactTimeBand2Duration", _value) = False Then _value = String.Format("{0}", OriginalDiaryID_ContactTimeBand2Duration)
            Return _value
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ContactTimeBand2Duration_Label As String
        Get
            ' The hook gets the first chance to fill _value; its text is kept only when it returns
            ' True.
            Dim _value As String = ""
            ' The fallback label is looked up with the bare column key, not the prefixed field
            ' name. Every field that shares a column name therefore shares one translation, as
            ' "EventID" does for both the diary and the delegate fields below.
            If UserGetLabelDsc("OriginalDiaryID_ContactTimeBand2Duration", _value) = False Then _value = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2 Duration")
            Return _value
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' This is the same list-view rule as band 1. Only a stored 0 hides the
                        ' field; a null duration stays visible because the lifted comparison is
                        ' not True.
                        If OriginalDiaryID_ContactTimeBand2Duration = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is a nullable Guid read from the diary lookup. A missing lookup returns Nothing,
    ''' not a default Guid, so the visibility check below can test Is Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "GroupID")>
    Public ReadOnly Property OriginalDiaryID_GroupID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim _lk As LKDiaryViewModel = OriginalDiaryID_DiaryLK
            If _lk Is Nothing Then Return Nothing
            Return _lk.GroupID
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_GroupID_Label As String
        Get
            Dim _value As String = ""
            If UserGetLabelDsc("OriginalDiaryID_GroupID", _value) = False Then _value = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            Return _value
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' For a Guid? only Nothing counts as empty in list view. Any present Guid
                        ' keeps the field visible, whatever its value.
                        If OriginalDiaryID_GroupID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This follows the same pattern as GroupID. Design mode returns a fixed Guid, and a missing
    ''' diary lookup returns Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "EventID")>
    Public ReadOnly Property OriginalDiaryID_EventID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim _lk As LKDiaryViewModel = OriginalDiaryID_DiaryLK
            If _lk Is Nothing Then Return Nothing
            Return _lk.EventID
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_EventID_Label As String
        Get
            Dim _value As String = ""
            ' The key "EventID" is also used by EventDelegate_EventID_Label, so a translation
            ' change affects both labels.
            If UserGetLabelDsc("OriginalDiaryID_EventID", _value) = False Then _value = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            Return _value
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' A null EventID, including one caused by a missing diary lookup, hides
                        ' the field in list view only.
                        If OriginalDiaryID_EventID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region "OriginalDiaryID_SubjectDsc"

    ''' <summary>
    ''' Design mode returns placeholder text so the column has visible content in a designer. A
    ''' missing lookup returns Nothing rather than an empty string.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property OriginalDiaryID_SubjectDsc As String
        Get
            If IsDesignMode Then Return "(SubjectDsc Value)"
            Dim _lk As LKDiaryViewModel = OriginalDiaryID_DiaryLK
            If _lk Is Nothing Then Return Nothing
            Return _lk.SubjectDsc
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_SubjectDsc_Label As String
        Get
            Dim _value As String = ""
            ' The key here is "SubjectDsc", but the built-in English text is just "Subject".
            If UserGetLabelDsc("OriginalDiaryID_SubjectDsc", _value) = False Then _value = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            Return _value
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' In Visual Basic, comparing Nothing with "" using = is True. Both a null
                        ' subject and an empty one therefore hide the field in list view, while a
                        ' single space keeps it visible.
                        If OriginalDiaryID_SubjectDsc = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "EventDelegate"


    ''' <summary>
    ''' Unlike the other delegate fields, this property is a non-nullable Guid. Return Nothing
    ''' therefore produces Guid.Empty when there is no delegate lookup, which is why the visibility
    ''' check compares against Guid.Empty instead of testing Is Nothing.
    ''' </summary>
    <VSEditor("tblEventDelegate", "EventID")>
    Public ReadOnly Property EventDelegate_EventID As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim _lk As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If _lk Is Nothing Then Return Nothing
            Return _lk.EventID
        End Get
    End Property

    Public ReadOnly Property EventDelegate_EventID_Label As String
        Get
            Dim _value As String = ""
            If UserGetLabelDsc("EventDelegate_EventID", _value) = False Then _value = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            Return _value
        End Get
    End Property

    Public ReadOnly Property EventDelegate_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' A missing delegate lookup reaches this point as Guid.Empty and hides the
                        ' field in list view. A stored empty Guid hides it the same way.
                        If EventDelegate_EventID = Guid.Empty Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is read from the delegate lookup; a missing lookup gives Nothing.
    ''' </summary>
    <VSEditor("tblEventDelegate", "PupilID")>
    Public ReadOnly Property EventDelegate_PupilID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim _lk As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If _lk Is Nothing Then Return Nothing
            Return _lk.PupilID
        End Get
    End Property

    Public ReadOnly Property EventDelegate_PupilID_Label As String
        Get
            Dim _value As String = ""
            ' The "PupilID" key is shared with any other field labelled by the same column name.
            If UserGetLabelDsc("EventDelegate_PupilID", _value) = False Then _value = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return _value
        End Get
    End Property

    Public ReadOnly Property EventDelegate_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Only a null PupilID hides the field in list view; other view modes show
                        ' it even when it is null.
                        If EventDelegate_PupilID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This follows the same pattern as PupilID, applied to the Debtor column of the delegate
    ''' lookup.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Debtor")>
    Public ReadOnly Property EventDelegate_Debtor As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim _lk As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If _lk Is Nothing Then Return Nothing
            Return _lk.Debtor
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Debtor_Label As String
        Get
            Dim _value As String = ""
            If UserGetLabelDsc("EventDelegate_Debtor", _value) = False Then _value = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return _value
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' A null Debtor, or a missing delegate lookup, hides the field in list
                        ' view.
                        If EventDelegate_Debtor Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This follows the same pattern as Debtor; a missing delegate lookup yields Nothing.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Booker")>
    Public ReadOnly Property EventDelegate_Booker As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim _lk As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If _lk Is Nothing Then Return Nothing
            Return _lk.Booker
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Booker_Label As String
        Get
            Dim _value As String = ""
            If UserGetLabelDsc("EventDelegate_Booker", _value) = False Then _value = XperiosLanguage.GetLanguageString("Booker", "Booker")
            Return _value
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' In list view, a Booker that is Nothing hides the field.
                        If EventDelegate_Booker Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The status is a one-character code. Design mode returns "A", which the formatter below turns
    ''' into "Active", so a designer sees readable text.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Status", MaxLength:=1)>
    Public ReadOnly Property EventDelegate_Status As String
        Get
            If IsDesignMode Then Return "A"
            Dim _lk As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If _lk Is Nothing Then Return Nothing
            Return _lk.Status
        End Get
    End Property

    ''' <summary>
    ''' The status code is translated into display text. The hook's text wins when it returns True.
    ''' Otherwise a fixed table maps each known code, and anything else becomes an empty string.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_Formatted As String
        Get
            Dim _value As String = ""
            If UserGetFormattedValue("EventDelegate_Status", _value) = False Then
                ' A null status gives empty text before the code table is consulted. A status of
                ' Nothing would also fall to Case Else below, so both routes give "".
                If EventDelegate_Status Is Nothing Then
                    _value = ""
                Else
                    ' Worked example: "W" yields "Waiting List" and "C" yields "Cancelled". A code
                    ' outside the listed letters, or a longer string such as "AC", matches no Case
                    ' and returns "". The texts are fixed English strings and do not go through
                    ' XperiosLanguage.
                    Select Case EventDelegate_Status
                        Case "A"
                            _value = "Active"
                        Case "C"
                            _value = "Cancelled"
                        Case "D"
                            _value = "Offer Declined"
                        Case "E"
                            _value = "Evaluation Required"
                        Case "I"
                            _value = "Invited from Waiting List"
                        Case "M"
                            _value = "Modification Requested"
                        Case "O"
                            _value = "OfferedPlace"
                        Case "P"
                            _value = "Rejected - Pending Cancellation"
                        Case "R"
                            _value = "RequestedCancellation"
                        Case "U"
                            _value = "Upload Evidense"
                        Case "W"
                            _value = "Waiting List"
                        Case Else
                            _value = ""
                    End Select
                End If
            End If
            Return _value
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Status_Label As String
        Get
            Dim _value As String = ""
            ' Unlike the formatted status text, the label does go through XperiosLanguage under
            ' the "Status" key.
            If UserGetLabelDsc("EventDelegate_Status", _value) = False Then _value = XperiosLanguage.GetLanguageString("Status", "Status")
            Return _value
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Because Nothing = "" is True in Visual Basic, a missing status and an
                        ' empty one both hide the field in list view.
                        If EventDelegate_Status = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' These per-status flags look at no data at all. Each asks the hook under its own name and is
    ''' visible unless the hook says Hide, or returns a verdict outside the three named values. The
    ''' names use suffixes such as "Active", not the single-letter codes, so the hook must be keyed
    ''' by those suffixes.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the same rule as the Active flag, keyed by "EventDelegate_Status_Cancelled". It
    ''' stays True whatever the current status is.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The flag is keyed by "EventDelegate_Status_OfferDeclined", which pairs with code "D" in the
    ''' formatter.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The flag is keyed by "EventDelegate_Status_EvaluationRequired", which pairs with code "E".
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_EvaluationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_EvaluationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key suffix is "Invited", shorter than the formatter's text for code "I".
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_Invited_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_Invited")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The flag is keyed by "EventDelegate_Status_ModificationRequested", which pairs with code
    ''' "M".
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The flag is keyed by "EventDelegate_Status_OfferedPlace", which pairs with code "O".
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_OfferedPlace_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_OfferedPlace")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The flag is keyed by "EventDelegate_Status_RejectedPendingCancellation", which pairs with
    ''' code "P".
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_RejectedPendingCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_RejectedPendingCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The flag is keyed by "EventDelegate_Status_RequestedCancellation", which pairs with code
    ''' "R".
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The flag is keyed by "EventDelegate_Status_UploadEvidence", which pairs with code "U".
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_UploadEvidence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_UploadEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key suffix "Waiting" pairs with code "W"; like the other flags, it is shown unless the
    ''' hook hides it.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable date read from the delegate lookup. A missing lookup returns Nothing,
    ''' which the formatter turns into empty text.
    ''' </summary>
    <VSEditor("tblEventDelegate", "StartDate")>
    Public ReadOnly Property EventDelegate_StartDate As Date?
        Get
            ' The design-mode sample is a string literal that Visual Basic converts implicitly to
            ' a Date on return.
            If IsDesignMode Then Return "01-Jan-2000"
            Dim _lk As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If _lk Is Nothing Then Return Nothing
            Return _lk.StartDate
        End Get
    End Property

    Public ReadOnly Property EventDelegate_StartDate_Formatted As String
        Get
            Dim _value As String = ""
            If UserGetFormattedValue("EventDelegate_StartDate", _value) = False Then
                ' The date is formatted only when present, so Nothing leaves _value as "". The
                ' "dd-MMM-yy" pattern takes its month names from CurrentUICulture rather than
                ' CurrentCulture. For example, the design sample renders as "01-Jan-00" under an
                ' English UI culture and with a different month abbreviation elsewhere.
                If EventDelegate_StartDate Is Nothing = False Then _value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_StartDate)
            End If
            Return _value
        End Get
    End Property

    Public ReadOnly Property EventDelegate_StartDate_Label As String
        Get
            Dim _value As String = ""
            If UserGetLabelDsc("EventDelegate_StartDate", _value) = False Then _value = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            Return _value
        End Get
    End Property

    Public ReadOnly Property EventDelegate_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' In list view a missing start date hides the column; in other view modes
                        ' an empty start date is still shown.
                        If EventDelegate_StartDate Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This mirrors StartDate, reading FinishDate from the same delegate lookup with the same
    ''' design-mode sample.
    ''' </summary>
    <VSEditor("tblEventDelegate", "FinishDate")>
    Public ReadOnly Property EventDelegate_FinishDate As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            Dim _lk As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If _lk Is Nothing Then Return Nothing
            Return _lk.FinishDate
        End Get
    End Property

    Public ReadOnly Property EventDelegate_FinishDate_Formatted As String
        Get
            Dim _value As String = ""
            If UserGetFormattedValue("EventDelegate_FinishDate", _value) = False Then
                ' This uses the same two-digit-year pattern and UI culture as the start date, so
                ' the two columns line up.
                If EventDelegate_FinishDate Is Nothing = False Then _value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_FinishDate)
            End If
            Return _value
        End Get
    End Property

    Public ReadOnly Property EventDelegate_FinishDate_Label As String
        Get
            Dim _value As String = ""
            If UserGetLabelDsc("EventDelegate_FinishDate", _value) = False Then _value = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            Return _value
        End Get
    End Property

    Public ReadOnly Property EventDelegate_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' A null finish date, including one caused by a missing delegate lookup,
                        ' hides the field in list view.
                        If EventDelegate_FinishDate Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This mirrors the other delegate dates: design mode returns the converted sample, and a
    ''' missing lookup returns Nothing.
    ''' </summary>
    <VSEditor("tblEventDelegate", "LeaveRequestDate")>
    Public ReadOnly Property EventDelegate_LeaveRequestDate As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            Dim _lk As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If _lk Is Nothing Then Return Nothing
            Return _lk.LeaveRequestDate
        End Get
    End Property

    Public ReadOnly Property EventDelegate_LeaveRequestDate_Formatted As String
        Get
            Dim _value As String = ""
            If UserGetFormattedValue("EventDelegate_LeaveRequestDate", _value) = False Then
                ' As with the other dates, the hook's text takes priority. A null leave-request
                ' date otherwise yields "", and a present one is shown as day, abbreviated month
                ' and two-digit year.
                If EventDelegate_LeaveRequestDate Is Nothing = False Then _value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_LeaveRequestDate)
            End If
            Return _value
        End Get
    End Property

#End Region

End Class
