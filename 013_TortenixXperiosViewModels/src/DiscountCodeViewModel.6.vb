' Exposes read-only fields of a discount code's linked event and exam session, each value read
' from a lookup view model, along with labels and visibility flags a view can bind to. Value
' getters read Me.EventID_EventLK or Me.ExamSession_ExamSessionLK into a local. In design mode
' they return a fixed value instead, and when the lookup is Nothing they return Nothing. Label
' getters try UserGetLabelDsc first and otherwise fall back to XperiosLanguage with a bare column
' key and English default text. Visibility getters let UserCodeCheckVisibility decide first and
' only consult ViewMode when it answers Notspecified, so in Create mode the value getters'
' handling of a Nothing lookup decides whether a field shows.
Option Strict Off
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client
Imports System.Text.Json
Imports System.Dynamic
Imports System.Threading
Partial Public Class DiscountCodeViewModel

#Region "EventID_ActivityLK"

#Region "EventID_ActivityCancelReason"
    ''' <summary>
    ''' Check the visibility of the EventID_ActivityCancelReason field
    ''' </summary>
    ''' <value></value>
    ''' <returns>True/False according with field mode and nullability</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_ActivityCancelReason_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is keyed by the property name and gets the first say: Hide
            ' and Show are final, and only Notspecified falls through to the edit-mode rules
            ' below.
            Select Case UserCodeCheckVisibility("EventID_ActivityCancelReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override, visibility depends on the record's edit mode; Create is
                    ' the only mode that can hide this field, every other mode shows it.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.RecordEditModeEnum.Create
                            ' In Create mode the field appears only once
                            ' EventID_ActivityCancelReason holds a value; a Nothing value hides
                            ' it, so an empty new record does not show a blank cancel-reason
                            ' control.
                            If EventID_ActivityCancelReason Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than Hide, Show or Notspecified lands here
                ' and hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "EventID_CreatedBy"
    ''' <summary>
    ''' Value for the EventID_CreatedBy Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "CreatedBy")>
    Public ReadOnly Property EventID_CreatedBy As Guid?
        Get
            ' The design-mode check comes before the lookup read, so a designer surface gets a
            ' parsed, non-Nothing Guid without needing a loaded event record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The lookup is read once into a local, so the Nothing test and the CreatedBy read
                ' use the same object and the EventID_EventLK getter runs only once per call.
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' With no linked event the Guid? comes back as Nothing, which
                    ' EventID_CreatedBy_Visible treats as empty in Create mode.
                    Return Nothing
                Else
                    Return eventIDLK.CreatedBy
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_CreatedBy Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_CreatedBy_Label As String
        Get
            ' _Label starts empty; when UserGetLabelDsc reports success, the text returned is
            ' whatever _Label holds after the call.
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_CreatedBy", _Label) = False Then
                ' On False the language table is asked for key CreatedBy with Created By as
                ' default text; the key drops the EventID_ prefix that the override lookup uses.
                Return XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_CreatedBy Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_CreatedBy_Visible As Boolean
        Get
            ' The override is consulted before the value getter, so a Hide or Show answer avoids
            ' reading the event lookup at all.
            Select Case UserCodeCheckVisibility("EventID_CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.RecordEditModeEnum.Create
                            ' This calls EventID_CreatedBy, which reads the lookup again. In
                            ' design mode that getter returns a parsed Guid, so in Create mode the
                            ' field is visible on a designer surface.
                            If EventID_CreatedBy Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_ApprovedBy"
    ''' <summary>
    ''' Value for the EventID_ApprovedBy Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "ApprovedBy")>
    Public ReadOnly Property EventID_ApprovedBy As Guid?
        Get
            ' Design mode returns before the lookup is read, giving the bound control a
            ' non-Nothing Guid.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' Nothing here is a null Guid?. A lookup whose ApprovedBy is itself null
                    ' produces the same result, so callers cannot tell a missing event from an
                    ' unapproved one.
                    Return Nothing
                Else
                    Return eventIDLK.ApprovedBy
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_ApprovedBy Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_ApprovedBy_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_ApprovedBy", _Label) = False Then
                ' The fallback key is ApprovedBy with default text Approved By, used only when
                ' UserGetLabelDsc returns False.
                Return XperiosLanguage.GetLanguageString("ApprovedBy", "Approved By")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_ApprovedBy Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_ApprovedBy_Visible As Boolean
        Get
            ' Same three-step order as the other visibility getters: override, then edit mode,
            ' then the value itself.
            Select Case UserCodeCheckVisibility("EventID_ApprovedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.RecordEditModeEnum.Create
                            ' In Create mode the field hides whenever EventID_ApprovedBy is
                            ' Nothing, which covers both a missing event and an event with no
                            ' approver set.
                            If EventID_ApprovedBy Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_VATCode"
    ''' <summary>
    ''' Value for the EventID_VATCode Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "VATCode")>
    Public ReadOnly Property EventID_VATCode As Guid
        Get
            ' Although VATCode is a non-nullable Guid, design mode still returns a parsed value
            ' here rather than relying on the type's default.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' EventID_VATCode is a non-nullable Guid, so Nothing becomes the default Guid
                    ' value rather than a null; callers cannot test it with Is Nothing.
                    Return Nothing
                Else
                    Return eventIDLK.VATCode
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_VATCode Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_VATCode_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_VATCode", _Label) = False Then
                ' The default text here is VATCode written without spaces, unlike the spaced
                ' defaults of the neighbouring fields.
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_VATCode Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so with no override the field shows in
                    ' every mode, including Create, whatever its value.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_ApplicantsRequireApproval"
    ''' <summary>
    ''' Value for the EventID_ApplicantsRequireApproval Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "ApplicantsRequireApproval")>
    Public ReadOnly Property EventID_ApplicantsRequireApproval As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns False, the same result as a missing event, so a bound
                ' checkbox looks the same in both states.
                Return False
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' Returning Nothing from a Boolean getter yields False, so a missing event
                    ' reads as not requiring approval.
                    Return Nothing
                Else
                    Return eventIDLK.ApplicantsRequireApproval
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_ApplicantsRequireApproval Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_ApplicantsRequireApproval_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_ApplicantsRequireApproval", _Label) = False Then
                ' Key ApplicantsRequireApproval maps to default text Applicants Require Approval
                ' when no user label is supplied.
                Return XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_ApplicantsRequireApproval Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_ApplicantsRequireApproval_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ApplicantsRequireApproval")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The value is never inspected for this flag, because a False Boolean cannot
                    ' be told apart from an unset one; with no override it shows in every mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_EvidenceRequired"
    ''' <summary>
    ''' Value for the EventID_EvidenceRequired Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "EvidenceRequired")>
    Public ReadOnly Property EventID_EvidenceRequired As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The enum member No is returned through an Integer property, so its underlying
                ' number is what callers and the visibility getter see.
                Return EventModel.EvidenceRequiredEnum.No
            Else
                ' The lookup is read into a local once, so the Nothing test and the
                ' EvidenceRequired read use the same instance.
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' Returning Nothing from an Integer property yields 0. Whatever
                    ' EvidenceRequiredEnum member 0 matches decides the Create-mode visibility
                    ' and the formatted text for a missing event.
                    Return Nothing
                Else
                    ' The number from the lookup passes through unchanged; nothing here checks it
                    ' against the EvidenceRequiredEnum members.
                    Return eventIDLK.EvidenceRequired
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Json-compatible Formatted value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_EvidenceRequired_Formatted As String
        Get
            Dim _Label As String = ""
            ' UserGetFormattedValue can supply the whole display text; the built-in mapping below
            ' runs only when it returns False.
            If UserGetFormattedValue("EventID_EvidenceRequired", _Label) = False Then
                ' The Integer is matched against the three enum members in turn. A stored number
                ' that matches none of them falls out of the Select and reaches the empty-string
                ' return.
                Select Case EventID_EvidenceRequired
                    Case EventModel.EvidenceRequiredEnum.No
                        ' The display texts are fixed English strings and, unlike the labels, are
                        ' not passed through XperiosLanguage.
                        Return "Not Required"
                    Case EventModel.EvidenceRequiredEnum.WithApplication
                        Return "With Application"
                    Case EventModel.EvidenceRequiredEnum.AfterApplication
                        Return "After Application"
                End Select
                ' Reached for any number outside the three known members, so an unexpected value
                ' shows as blank rather than raising an error.
                Return ""
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_EvidenceRequired Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_EvidenceRequired_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_EvidenceRequired", _Label) = False Then
                ' Key EvidenceRequired with default text Evidence Required; the override key keeps
                ' the EventID_ prefix while this key does not.
                Return XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_EvidenceRequired Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_EvidenceRequired_Visible As Boolean
        Get
            ' The override is checked first; the per-option flags below use their own override
            ' keys, so the field and each choice can be hidden separately.
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.RecordEditModeEnum.Create
                            ' Create mode hides the field when the number equals No. Design mode
                            ' returns No, so on a designer surface in Create mode this field is
                            ' hidden when no override applies.
                            If EventID_EvidenceRequired = EventModel.EvidenceRequiredEnum.No Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Controls the visibility of the EventID_EvidenceRequired_No Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_EvidenceRequired_No_Visible As Boolean
        Get
            ' This flag is for the No choice alone. With no override it returns True, and unlike
            ' the field-level getter it ignores both ViewMode and the current value.
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the choice in every edit mode; only an explicit Hide or
                    ' an unknown enum value removes it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Controls the visibility of the WithApplication entry
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_EvidenceRequired_WithApplication_Visible As Boolean
        Get
            ' Key EventID_EvidenceRequired_WithApplication lets user code hide this one option
            ' while the field and its other choices stay visible.
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired_WithApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override the WithApplication choice is offered, regardless of edit
                    ' mode or the stored value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Controls the visibility of the AfterApplication entry
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_EvidenceRequired_AfterApplication_Visible As Boolean
        Get
            ' Override key EventID_EvidenceRequired_AfterApplication for the last of the three
            ' choices mapped in the formatted getter.
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired_AfterApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override the AfterApplication choice stays available; the edit mode
                    ' plays no part here.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_EvidenceDsc"
    ''' <summary>
    ''' Value for the EventID_EvidenceDsc Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "EvidenceDsc", MaxLength:=10000)>
    Public ReadOnly Property EventID_EvidenceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns literal text naming the column in parentheses, so the bound
                ' text control is not empty on a designer surface.
                Return "(EvidenceDsc Value)"
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' A missing event yields a Nothing String, not an empty one; the Create-mode
                    ' check below treats the two alike.
                    Return Nothing
                Else
                    Return eventIDLK.EvidenceDsc
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_EvidenceDsc Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_EvidenceDsc_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_EvidenceDsc", _Label) = False Then
                ' Key EvidenceDsc maps to default text Evidence rather than to a spaced form of
                ' the key.
                Return XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_EvidenceDsc Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_EvidenceDsc_Visible As Boolean
        Get
            ' The override comes first; the value getter runs only when the answer is Notspecified
            ' and the view is in Create mode.
            Select Case UserCodeCheckVisibility("EventID_EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.RecordEditModeEnum.Create
                            ' VB's = treats a Nothing String as equal to "", so a missing event
                            ' and an empty description both hide the field in Create mode.
                            If EventID_EvidenceDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_PrimaryTeacherID"
    ''' <summary>
    ''' Value for the EventID_PrimaryTeacherID Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "PrimaryTeacherID")>
    Public ReadOnly Property EventID_PrimaryTeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Returns before the lookup is read; the parsed Guid is non-Nothing, so
                ' Create-mode visibility treats it as present.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' A null Guid? here is indistinguishable from an event whose PrimaryTeacherID
                    ' is itself null.
                    Return Nothing
                Else
                    Return eventIDLK.PrimaryTeacherID
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_PrimaryTeacherID Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_PrimaryTeacherID_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_PrimaryTeacherID", _Label) = False Then
                ' Key PrimaryTeacherID with default text Primary Teacher ID, used only when
                ' UserGetLabelDsc returns False.
                Return XperiosLanguage.GetLanguageString("PrimaryTeacherID", "Primary Teacher ID")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_PrimaryTeacherID Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_PrimaryTeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_PrimaryTeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.RecordEditModeEnum.Create
                            ' Create mode shows the teacher only when a non-null Guid comes back,
                            ' whether the null is caused by a missing event or an unset teacher.
                            If EventID_PrimaryTeacherID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_OpenDate"
    ''' <summary>
    ''' Value for the EventID_OpenDate Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "OpenDate")>
    Public ReadOnly Property EventID_OpenDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' Under Option Strict Off this String converts implicitly to Date at run time,
                ' using the current culture's conversion rules.
                Return "01-Jan-2000"
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' Nothing for a Date gives the type's default value, midnight on the first day
                    ' of year 1, not a null.
                    Return Nothing
                Else
                    ' The lookup's OpenDate is returned as-is, with no culture or time-zone
                    ' adjustment.
                    Return eventIDLK.OpenDate
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Json-compatible Formatted value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_OpenDate_Formatted As String
        Get
            Dim _Label As String = ""
            If UserGetFormattedValue("EventID_OpenDate", _Label) = False Then
                ' The format is a two-digit day, the UI culture's abbreviated month name and a
                ' two-digit year. A missing event therefore formats the default Date as day 01 of
                ' year 01 instead of a blank.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_OpenDate)
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_OpenDate Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_OpenDate_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_OpenDate", _Label) = False Then
                ' Key OpenDate with default text Open Date; a successful UserGetLabelDsc call
                ' replaces both.
                Return XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_OpenDate Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_OpenDate_Visible As Boolean
        Get
            ' Override first; only Notspecified reaches the edit-mode and value checks below.
            Select Case UserCodeCheckVisibility("EventID_OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.RecordEditModeEnum.Create
                            ' A time-only literal such as #12:00:00 AM# is stored on the default
                            ' date, so it equals the value returned for a missing event; that case
                            ' and an unset OpenDate both hide the field in Create mode.
                            If EventID_OpenDate = #12:00:00 AM# Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_CloseDate"
    ''' <summary>
    ''' Value for the EventID_CloseDate Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "CloseDate")>
    Public ReadOnly Property EventID_CloseDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' Like the other date fields, this literal converts implicitly to Date under
                ' Option Strict Off.
                Return "01-Jan-2000"
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' The default Date returned here is what the Create-mode check in
                    ' EventID_CloseDate_Visible compares against.
                    Return Nothing
                Else
                    Return eventIDLK.CloseDate
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Json-compatible Formatted value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_CloseDate_Formatted As String
        Get
            Dim _Label As String = ""
            If UserGetFormattedValue("EventID_CloseDate", _Label) = False Then
                ' CurrentUICulture rather than CurrentCulture sets the month abbreviation, so it
                ' follows the interface language instead of the regional format settings.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_CloseDate)
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_CloseDate Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_CloseDate_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_CloseDate", _Label) = False Then
                ' Key CloseDate with default text Close Date when no user label is supplied.
                Return XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_CloseDate Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.RecordEditModeEnum.Create
                            ' Create mode hides the field exactly when the value equals the
                            ' default Date, which covers both a missing event and an unset close
                            ' date.
                            If EventID_CloseDate = #12:00:00 AM# Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_OfferInstallments"
    ''' <summary>
    ''' Value for the EventID_OfferInstallments Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "OfferInstallments")>
    Public ReadOnly Property EventID_OfferInstallments As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns False, the same result as a missing event, so the two states
                ' look alike to a bound control.
                Return False
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' Nothing in a Boolean getter gives False, so a missing event reads as not
                    ' offering installments.
                    Return Nothing
                Else
                    Return eventIDLK.OfferInstallments
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_OfferInstallments Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_OfferInstallments_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_OfferInstallments", _Label) = False Then
                ' Key OfferInstallments maps to default text Offer Installments.
                Return XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_OfferInstallments Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Boolean value is not inspected; with no override the field shows in
                    ' every mode, including Create.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_PaymentDueBy"
    ''' <summary>
    ''' Value for the EventID_PaymentDueBy Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "PaymentDueBy")>
    Public ReadOnly Property EventID_PaymentDueBy As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' The literal converts to Date at run time, as with the open and close dates.
                Return "01-Jan-2000"
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' A missing event yields the default Date, which the formatted getter renders
                    ' as day 01 of year 01 text.
                    Return Nothing
                Else
                    Return eventIDLK.PaymentDueBy
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Json-compatible Formatted value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_PaymentDueBy_Formatted As String
        Get
            Dim _Label As String = ""
            If UserGetFormattedValue("EventID_PaymentDueBy", _Label) = False Then
                ' Same two-digit day, abbreviated month and two-digit year pattern as the other
                ' date fields, built with the UI culture.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_PaymentDueBy)
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_PaymentDueBy Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_PaymentDueBy_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_PaymentDueBy", _Label) = False Then
                ' Key PaymentDueBy with default text Payment Due By.
                Return XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_PaymentDueBy Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_PaymentDueBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_PaymentDueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.RecordEditModeEnum.Create
                            ' Create mode hides the field when the value is the default Date, so a
                            ' new record with no linked event shows no due date.
                            If EventID_PaymentDueBy = #12:00:00 AM# Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_RequestExperience"
    ''' <summary>
    ''' Value for the EventID_RequestExperience Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "RequestExperience")>
    Public ReadOnly Property EventID_RequestExperience As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode gives False, matching what a missing event produces.
                Return False
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' A Nothing return converts to False, so a missing event reads as not
                    ' requesting experience.
                    Return Nothing
                Else
                    Return eventIDLK.RequestExperience
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_RequestExperience Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_RequestExperience_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_RequestExperience", _Label) = False Then
                ' Key RequestExperience with default text Request Experience.
                Return XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_RequestExperience Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_RequestExperience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_RequestExperience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is no value check for this Boolean; with no override it appears in
                    ' every edit mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_RequestReason"
    ''' <summary>
    ''' Value for the EventID_RequestReason Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "RequestReason")>
    Public ReadOnly Property EventID_RequestReason As Boolean
        Get
            ' Design mode gives False before any lookup access.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' As with the other Boolean fields, Nothing here becomes False.
                    Return Nothing
                Else
                    Return eventIDLK.RequestReason
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_RequestReason Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_RequestReason_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_RequestReason", _Label) = False Then
                ' Key RequestReason maps to default text Request Reason when UserGetLabelDsc
                ' returns False.
                Return XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_RequestReason Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_RequestReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_RequestReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override the flag shows in every mode; only user code can hide it.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_ImageExists"
    ''' <summary>
    ''' Value for the EventID_ImageExists Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "ImageExists")>
    Public ReadOnly Property EventID_ImageExists As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns False, so a designer surface shows no image flag set.
                Return False
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' A missing event reads as having no image, because Nothing converts to False.
                    Return Nothing
                Else
                    Return eventIDLK.ImageExists
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_ImageExists Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_ImageExists_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_ImageExists", _Label) = False Then
                ' Key ImageExists with default text Image Exists.
                Return XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_ImageExists Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select always returns True, so edit mode has no effect on this
                    ' field's visibility.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_ReportDiscipline"
    ''' <summary>
    ''' Value for the EventID_ReportDiscipline Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "ReportDiscipline")>
    Public ReadOnly Property EventID_ReportDiscipline As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a parsed Guid, so the Create-mode check below finds a value
                ' there.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' A null Guid? results both when no event is linked and when the event's
                    ' ReportDiscipline is null.
                    Return Nothing
                Else
                    Return eventIDLK.ReportDiscipline
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_ReportDiscipline Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_ReportDiscipline_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_ReportDiscipline", _Label) = False Then
                ' Key ReportDiscipline with default text Report Discipline.
                Return XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_ReportDiscipline Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_ReportDiscipline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.RecordEditModeEnum.Create
                            ' In Create mode the field shows only when a non-null Guid is returned
                            ' by the value getter.
                            If EventID_ReportDiscipline Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_ExperienceQuestion"
    ''' <summary>
    ''' Value for the EventID_ExperienceQuestion Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "ExperienceQuestion", MaxLength:=256)>
    Public ReadOnly Property EventID_ExperienceQuestion As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns bracketed literal text, so a designer surface shows a
                ' non-empty question.
                Return "(ExperienceQuestion Value)"
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' A Nothing String from a missing event compares equal to "" in the
                    ' Create-mode visibility test below.
                    Return Nothing
                Else
                    Return eventIDLK.ExperienceQuestion
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_ExperienceQuestion Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_ExperienceQuestion_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_ExperienceQuestion", _Label) = False Then
                ' Key ExperienceQuestion with default text Experience Question.
                Return XperiosLanguage.GetLanguageString("ExperienceQuestion", "Experience Question")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_ExperienceQuestion Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_ExperienceQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ExperienceQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.RecordEditModeEnum.Create
                            ' Nothing and "" compare equal in VB, so a missing event and a blank
                            ' question both hide the field in Create mode.
                            If EventID_ExperienceQuestion = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventID_ReasonQuestion"
    ''' <summary>
    ''' Value for the EventID_ReasonQuestion Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "ReasonQuestion", MaxLength:=256)>
    Public ReadOnly Property EventID_ReasonQuestion As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns bracketed literal text rather than reading the lookup.
                Return "(ReasonQuestion Value)"
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' A missing event yields a Nothing String, which the visibility getter treats
                    ' the same as an empty one.
                    Return Nothing
                Else
                    Return eventIDLK.ReasonQuestion
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_ReasonQuestion Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_ReasonQuestion_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_ReasonQuestion", _Label) = False Then
                ' Key ReasonQuestion with default text Reason Question.
                Return XperiosLanguage.GetLanguageString("ReasonQuestion", "Reason Question")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_ReasonQuestion Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_ReasonQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ReasonQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.RecordEditModeEnum.Create
                            ' Create mode hides the field for a Nothing or empty question; every
                            ' other mode shows it.
                            If EventID_ReasonQuestion = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Value for the EventID_Tags Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblEvent", "Tags", MaxLength:=4000)>
    Public ReadOnly Property EventID_Tags As String
        Get
            ' The attribute allows up to 4000 characters for Tags. In design mode the getter
            ' returns bracketed literal text instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                Dim eventIDLK As LKEventViewModel = Me.EventID_EventLK
                If eventIDLK Is Nothing Then
                    ' A Nothing String here compares equal to "" in EventID_Tags_Visible.
                    Return Nothing
                Else
                    Return eventIDLK.Tags
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Label for the EventID_Tags Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_Tags_Label As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_Tags", _Label) = False Then
                ' Key Tags with the identical default text Tags.
                Return XperiosLanguage.GetLanguageString("Tags", "Tags")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Controls the visibility of the EventID_Tags Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.RecordEditModeEnum.Create
                            ' In Create mode the field is hidden unless the tag text is non-empty;
                            ' both a missing event and an empty string hide it.
                            If EventID_Tags = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' EventID_Archive Property
    ''' <summary>
    ''' Label for the EventID_Archive Property
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_Archive_Label As String
        Get
            ' Only the label and the visibility flag are defined here for Archive; both use the
            ' EventID_Archive key for user-code overrides.
            Dim _Label As String = ""
            If UserGetLabelDsc("EventID_Archive", _Label) = False Then
                ' The fallback key Archive has the same default text, used when no user label is
                ' supplied.
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return _Label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Controls the visibility of the EventID_Archive Property
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property EventID_Archive_Visible As Boolean
        Get
            ' The override is consulted first; with no answer the flag shows regardless of any
            ' value.
            Select Case UserCodeCheckVisibility("EventID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so with no override this field is
                    ' visible in every edit mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region "ExamSession"
#Region "ExamSessionDsc"
    ''' <summary>
    ''' Value for the ExamSessionDsc Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
    Public ReadOnly Property ExamSession_ExamSessionDsc As String
        Get
            ' Exam session values come through a separate lookup, ExamSession_ExamSessionLK,
            ' rather than the event lookup used above.
            If Bootstrapper.IsDesignMode Then
                Return "(ExamSessionDsc Value)"
            Else
                ' The exam-session lookup is read once into a local so the Nothing test and the
                ' member read use the same instance.
                Dim examSessionLK As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
                If examSessionLK Is Nothing Then
                    ' A missing exam session yields a Nothing String instead of raising an error
                    ' on the member access.
                    Return Nothing
                Else
                    ' ExamSessionDsc is returned as the lookup holds it; the 100-character
                    ' MaxLength on the attribute is not enforced here.
                    Return examSessionLK.ExamSessionDsc
                End If
            End If

        End Get
    End Property
#End Region
#End Region

End Class
