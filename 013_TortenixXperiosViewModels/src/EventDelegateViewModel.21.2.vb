' Exposes read-only, UI-bound values for an event delegate record: caption text, visibility flags
' and fields pulled from three lookup objects (a leave reason, an additional-information form and
' a pupil). Captions use a user override from UserGetLabelDsc when one is supplied, and otherwise
' a language string with an English default. Visibility first asks UserCodeCheckVisibility for a
' forced state, and only when that answers UseDefault does it fall back to rules that can depend
' on ViewMode. The form and pupil lookups are cached in private fields and matched to the record's
' Guid ID. Their setters write the ID back and set Modified on the parent collection when
' attached, or on the record otherwise. In design mode, value properties return placeholders
' instead of reading lookups.
Imports Azure.AI.OpenAI
Imports HtmlAgilityPack
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Diagnostics.CodeAnalysis
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Xml.Serialization
Partial Public Class EventDelegateViewModel
#Region "EventDelegateViewModel"

#Region "Binding Store Fields - Plain Value Family"

#Region "LeaveReason"
    ''' <summary>
    ''' UserGetLabelDsc fills lDscValue ByRef; when it returns True that text is used even if it is
    ''' empty, otherwise GetLanguageString is asked for the key without the LeaveReason_ prefix,
    ''' with the English text as its default.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Label As String
        Get
            Dim lDscValue As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToGroupMemberships", lDscValue) = True Then Return lDscValue Else Return GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
        End Get
    End Property
    ''' <summary>
    ''' A forced AlwaysHidden or AlwaysVisible from UserCodeCheckVisibility wins; for UseDefault the
    ''' inner Select has only Case Else, so every ViewMode gives True, and the final Return False is
    ''' reached only for a result outside these three enum values.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToGroupMemberships")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' In design mode Return Nothing yields False for a Boolean; otherwise the flag is read through
    ''' LeaveReason_LeaveReasonLK, so it follows whatever lookup that property currently returns.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToHires")> Public ReadOnly Property LeaveReason_ApplyToHires As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Return LeaveReason_LeaveReasonLK?.ApplyToHires

        End Get
    End Property
    ''' <summary>
    ''' Same caption pattern as the other leave-reason labels, with the override key
    ''' "LeaveReason_ApplyToHires" and the language key "ApplyToHires".
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToHires_Label As String
        Get
            Dim lDscValue As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToHires", lDscValue) = True Then Return lDscValue Else Return GetLanguageString("ApplyToHires", "Apply To Hires")
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other leave-reason flags: visible unless user code forces it hidden, in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToHires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToHires")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Returns False in design mode, as Nothing converts to False for a Boolean.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToEvents")> Public ReadOnly Property LeaveReason_ApplyToEvents As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Return LeaveReason_LeaveReasonLK?.ApplyToEvents

        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToEvents_Label As String
        Get
            Dim lDscValue As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToEvents", lDscValue) = True Then Return lDscValue Else Return GetLanguageString("ApplyToEvents", "Apply To Events")
        End Get
    End Property
    ''' <summary>
    ''' Visible by default in all view modes; only a forced AlwaysHidden hides it.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToEvents_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToEvents")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Read live through the leave-reason lookup on each get; nothing is cached here.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToAuditions")> Public ReadOnly Property LeaveReason_ApplyToAuditions As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Return LeaveReason_LeaveReasonLK?.ApplyToAuditions

        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Label As String
        Get
            Dim lDscValue As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToAuditions", lDscValue) = True Then Return lDscValue Else Return GetLanguageString("ApplyToAuditions", "Apply To Auditions")
        End Get
    End Property
    ''' <summary>
    ''' Visible by default in all view modes; only a forced AlwaysHidden hides it.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToAuditions")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Returns False in design mode; otherwise taken from the leave-reason lookup.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToExams")> Public ReadOnly Property LeaveReason_ApplyToExams As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Return LeaveReason_LeaveReasonLK?.ApplyToExams

        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToExams_Label As String
        Get
            Dim lDscValue As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToExams", lDscValue) = True Then Return lDscValue Else Return GetLanguageString("ApplyToExams", "Apply To Exams")
        End Get
    End Property
    ''' <summary>
    ''' Visible by default in all view modes; only a forced AlwaysHidden hides it.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToExams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToExams")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Returns False in design mode; otherwise taken from the leave-reason lookup.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToStudies")> Public ReadOnly Property LeaveReason_ApplyToStudies As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Return LeaveReason_LeaveReasonLK?.ApplyToStudies

        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToStudies_Label As String
        Get
            Dim lDscValue As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToStudies", lDscValue) = True Then Return lDscValue Else Return GetLanguageString("ApplyToStudies", "Apply To Studies")
        End Get
    End Property
    ''' <summary>
    ''' Visible by default in all view modes; only a forced AlwaysHidden hides it.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToStudies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToStudies")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The lookup's Archive flag; it returns False in design mode.
    ''' </summary>
    <VSEditor("tblLeaveReason", "Archive")> Public ReadOnly Property LeaveReason_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Return LeaveReason_LeaveReasonLK?.Archive

        End Get
    End Property
    ''' <summary>
    ''' Here the language key and its default text are both "Archive".
    ''' </summary>
    Public ReadOnly Property LeaveReason_Archive_Label As String
        Get
            Dim lDscValue As String = ""
            If Me.UserGetLabelDsc("LeaveReason_Archive", lDscValue) = True Then Return lDscValue Else Return GetLanguageString("Archive", "Archive")
        End Get
    End Property
    ''' <summary>
    ''' Visible by default in all view modes; only a forced AlwaysHidden hides it.
    ''' </summary>
    Public ReadOnly Property LeaveReason_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_Archive")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "AdditionalInformationForm"
    ''' <summary>
    ''' Cache of the last form lookup matched to AdditionalInformationForm. The getter clears it
    ''' before each list scan, and the setter assigns it directly.
    ''' </summary>
    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    ''' <summary>
    ''' The getter resolves AdditionalInformationForm to a form lookup. It uses the parent form's
    ''' lookup when the parent is exactly a TortenixFormViewModel, then the cache, then a scan of
    ''' the shared or local list. The setter pushes a chosen lookup's ID back into
    ''' AdditionalInformationForm.
    ''' </summary>
    Public Property AdditionalInformationForm_TortenixFormLK() As LKTortenixFormViewModel
        Get
            ' With no form ID set, Nothing is returned at once and the cache is left untouched.
            If AdditionalInformationForm Is Nothing = False Then
                ' An exact type match is required, so a subclass of TortenixFormViewModel as
                ' parent does not qualify. When it matches, the parent form's own lookup is
                ' returned whatever ID AdditionalInformationForm holds, and the cache is
                ' neither read nor written.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(TortenixFormViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, TortenixFormViewModel).LKTortenixFormViewModel

                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
                    ' A parent collection without a lookup list yields Nothing, even if this
                    ' record has its own TortenixFormLK list.
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
                    ' A standalone record with no lookup list of its own also yields Nothing.
                    Return Nothing
                Else

                    ' Cache hit: if the cached lookup's ID equals the current form ID, it is
                    ' returned without scanning. For example, if the cache holds G1 and the ID is
                    ' G1, it returns at once; after the ID changes to G2, the cache is dropped and
                    ' the list is searched for G2.
                    Dim lID As Guid
                    If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing Then
                        lID = m_AdditionalInformationForm_TortenixFormLK.ID
                        If lID = AdditionalInformationForm OrElse AdditionalInformationForm Is Nothing Then GoTo Found
                    End If

                    ' The parent collection's shared TortenixFormLK list takes precedence over
                    ' this record's own list. The first entry with a matching ID wins and
                    ' becomes the cache.
                    m_AdditionalInformationForm_TortenixFormLK = Nothing
                    ' Only one list is searched: the parent's when attached to a collection,
                    ' otherwise this record's own.
                    If ParentCollection IsNot Nothing Then
                        For Each lItem In ParentCollection.TortenixFormLK
                            lID = lItem.ID
                            If lID = AdditionalInformationForm Then
                                m_AdditionalInformationForm_TortenixFormLK = lItem
                                Exit For
                            End If
                        Next
                    Else
                        For Each lItem In TortenixFormLK
                            lID = lItem.ID
                            If lID = AdditionalInformationForm Then
                                m_AdditionalInformationForm_TortenixFormLK = lItem
                                Exit For
                            End If
                        Next
                    End If
                End If
' If neither list has a matching ID, the cache is cleared and Nothing is returned.
Found:
                ' Reached from the cache hit through Found, or after a scan. After a scan this is
                ' the matched item or Nothing.
                Return m_AdditionalInformationForm_TortenixFormLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKTortenixFormViewModel)

            ' The cache is replaced first. Assigning Nothing clears it but leaves
            ' AdditionalInformationForm as it was.
            m_AdditionalInformationForm_TortenixFormLK = value
            If m_AdditionalInformationForm_TortenixFormLK Is Nothing = False Then
                ' The ID is written only when it differs or is unset, so assigning the same lookup
                ' again raises no Modified flag.
                If AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID OrElse AdditionalInformationForm Is Nothing Then
                    AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                    ' An attached record reports the change on its ParentCollection; a detached
                    ' one sets its own Modified.
                    If Attached = True Then ParentCollection.Modified = True Else Modified = True
                End If
            End If

        End Set
    End Property
    ' No fields for AdditionalInformationForm.DisplayName
    Public ReadOnly Property AdditionalInformationForm_DisplayName As String ' malesc3-15
        Get
            ' Reading this runs the lookup getter, so it can trigger the list scan and update the
            ' cache. A missing lookup yields Nothing.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return AdditionalInformationForm_TortenixFormLK?.DisplayName

        End Get
    End Property
    ''' <summary>
    ''' Maps to tblTortenixForm.TortenixFormDsc with a maximum length of 100 passed to VSEditor, and
    ''' returns a placeholder string in design mode.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)> Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String ' malesc3-20
        Get
            If Bootstrapper.IsDesignMode Then Return "(TortenixFormDsc Value)"
            Return AdditionalInformationForm_TortenixFormLK?.TortenixFormDsc

        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim lDscValue As String = ""
            If Me.UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", lDscValue) = True Then Return lDscValue Else Return GetLanguageString("TortenixFormDsc", "Tortenix Form")
        End Get
    End Property
    ''' <summary>
    ''' Follows the standard override check; only the default rule differs by view mode.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault

                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read

                            ' In Read mode an empty description hides the field. VB string
                            ' equality treats Nothing as "", so a missing lookup hides it too.
                            If AdditionalInformationForm_TortenixFormDsc = "" Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Design mode returns 1, which the formatted property below shows as "Audition Application".
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")> Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Integer ' malesc3-35
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return AdditionalInformationForm_TortenixFormLK?.TortenixFormType

        End Get
    End Property
    ''' <summary>
    ''' A user-supplied formatted value takes precedence. Otherwise codes 1 to 8 map to fixed
    ''' English names, for example 3 gives "Exam Application", and any other code, including 0,
    ''' gives "".
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String ' MALFRM3-40   
        Get

            Dim lFormattedValue As String = ""
            If Me.UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", lFormattedValue) = True Then Return lFormattedValue

            Select Case AdditionalInformationForm_TortenixFormType
                Case 1
                    Return "Audition Application"
                Case 2
                    Return "Event Application"
                Case 3
                    Return "Exam Application"
                Case 4
                    Return "Group Application"
                Case 5
                    Return "Tuition Application"
                Case 6
                    Return "Hire Application"
                Case 7
                    Return "Record Card"
                Case 8
                    Return "Note Of Interest"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim lDscValue As String = ""
            ' The override key keeps the AdditionalInformationForm_ prefix; the language key is
            ' just "TortenixFormType".
            If Me.UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", lDscValue) = True Then Return lDscValue Else Return GetLanguageString("TortenixFormType", "Tortenix Form Type")
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault

                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read

                            ' For an Integer, comparing with Nothing means comparing with 0, so in
                            ' Read mode a type of 0 hides the field.
                            If AdditionalInformationForm_TortenixFormType = Nothing Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility flags use no view-mode rule: UseDefault always gives True, and only a
    ''' forced AlwaysHidden hides the option.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other per-option flags, keyed by the Event Application option name.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed by the Exam Application option name.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed by the Group Application option name.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed by the Tuition Application option name.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed by the Hire Application option name.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed by the Record Card option name.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysVisible : Return True
                Case CheckVisibilityEnum.UseDefault
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The form lookup's Archive flag; it returns False in design mode, and reading it runs the
    ''' form lookup getter.
    ''' </summary>
    <VSEditor("tblTortenixForm", "Archive")> Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Return AdditionalInformationForm_TortenixFormLK?.Archive

        End Get
    End Property
#End Region

#Region "PupilID"
    ''' <summary>
    ''' Cache of the pupil lookup for PupilID. The getter only ever clears it, and the setter
    ''' assigns it.
    ''' </summary>
    Private m_PupilID_PupilLK As LKPupilViewModel ' malesc3-10    
    ''' <summary>
    ''' The getter returns the cache when its ID matches PupilID, clears it when PupilID is Nothing,
    ''' and otherwise jumps to LoadLK. The setter stores a chosen lookup and copies its ID into
    ''' PupilID.
    ''' </summary>
    Public Property PupilID_PupilLK() As LKPupilViewModel ' malesc3-15 
        Get
            If PupilID Is Nothing = False Then
                If m_PupilID_PupilLK Is Nothing = False Then
                    ' Any mismatch between the cached ID and PupilID goes to LoadLK instead of
                    ' returning the cache here.
                    If m_PupilID_PupilLK.ID <> PupilID Then
                        GoTo LoadLK
                    End If
                Else
                    GoTo LoadLK
                End If
            Else
                ' With no PupilID, the cache is dropped, so a later ID starts from an empty cache.
                m_PupilID_PupilLK = Nothing
                Return m_PupilID_PupilLK
            End If
            Return m_PupilID_PupilLK
LoadLK:
            ' The task is started and not awaited, so the getter returns at once with
            ' m_PupilID_PupilLK as it stands at that moment.
            Dim lLoad As Task = Task.Run(Async Function()
                                         End Function)
            Return m_PupilID_PupilLK
        End Get
        Set(ByVal value As LKPupilViewModel)
            ' Same contract as the form lookup setter: Nothing clears the cache but leaves PupilID
            ' unchanged.
            m_PupilID_PupilLK = value
            If m_PupilID_PupilLK Is Nothing = False Then
                ' The ID is written only when it differs or is unset, so repeated assignment of
                ' the same lookup does not mark the record changed.
                If PupilID <> m_PupilID_PupilLK.ID OrElse PupilID Is Nothing Then
                    PupilID = m_PupilID_PupilLK.ID
                    ' The Modified flag goes to the parent collection when attached, otherwise to
                    ' this record.
                    If Attached = True Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads through PupilID_PupilLK, so it reflects that getter's current cache. A missing lookup
    ''' gives Nothing, and design mode shows "(DisplayName)".
    ''' </summary>
    Public ReadOnly Property PupilID_DisplayName As String                                            ' malesc3-20
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return PupilID_PupilLK?.DisplayName

        End Get
    End Property

#End Region

#End Region

#End Region

End Class
