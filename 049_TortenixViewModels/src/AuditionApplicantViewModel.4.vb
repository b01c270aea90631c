' Exposes lookup lists and the fields of the applicant's chosen audition for binding, as one part
' of a partial applicant view model. Each lookup list property reads the parent collection's list
' while ParentCollection is set, and its own backing field otherwise. Each Available property asks
' GetAvailableLK first and, only when that yields Nothing, falls back to the entries of the full
' list whose Archive is False. Audition_AuditionLK resolves and caches the audition entry whose ID
' equals Audition. The Audition_* properties read through it, and each is paired with label,
' visibility and formatting properties that let user overrides decide before defaults apply.
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core


Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' GetAvailableLK is asked first, and any sequence it yields is copied into a new list as it
    ''' stands, with no Archive filter applied here. Only when it yields Nothing is AuditionLK
    ''' filtered to entries whose Archive is False. Nothing is returned when AuditionLK is also
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableAuditionLK As List(Of LKAuditionViewModel)
        Get
            Dim lk = GetAvailableLK(Of LKAuditionViewModel)()
            If lk IsNot Nothing Then
                Return lk.ToList
            Else
                If AuditionLK IsNot Nothing Then Return (From l In AuditionLK Where l.Archive = False).ToList Else Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Backing list that is read only while ParentCollection is Nothing. A value assigned while
    ''' attached is stored here, but the getter does not return it until the item has no parent
    ''' collection.
    ''' </summary>
    Private m_DiscountCodeLK As List(Of LKDiscountCodeViewModel)
    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            ' Attached items share the collection's list, so every applicant in one collection
            ' reads the same discount code entries.
            If ParentCollection IsNot Nothing Then Return ParentCollection.DiscountCodeLK
            Return m_DiscountCodeLK
        End Get
        Set(value As List(Of LKDiscountCodeViewModel))
            ' PropertyChanged is raised for this list property only when ChangePropertyValue
            ' reports a change.
            If ChangePropertyValue(m_DiscountCodeLK, value, "") Then RaisePropertyChanged("DiscountCodeLK")
        End Set
    End Property

    ''' <summary>
    ''' Works like AvailableAuditionLK. The fallback reads DiscountCodeLK, so while attached it
    ''' filters the parent's list rather than m_DiscountCodeLK.
    ''' </summary>
    Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            Dim lk = GetAvailableLK(Of LKDiscountCodeViewModel)()
            If lk IsNot Nothing Then
                Return lk.ToList
            Else
                If DiscountCodeLK IsNot Nothing Then Return (From l In DiscountCodeLK Where l.Archive = False).ToList Else Return Nothing
            End If
        End Get
    End Property

    Private m_BursaryLK As List(Of LKBursaryViewModel)
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.BursaryLK
            Return m_BursaryLK
        End Get
        Set(value As List(Of LKBursaryViewModel))
            ' While attached, this write lands in m_BursaryLK, but the getter keeps returning the
            ' parent's list. Listeners notified of BursaryLK therefore still read the parent's
            ' entries.
            If ChangePropertyValue(m_BursaryLK, value, "") Then RaisePropertyChanged("BursaryLK")
        End Set
    End Property

    ''' <summary>
    ''' Both branches build their result with ToList, so whenever a list is returned it is a new
    ''' List. Reordering it or removing from it leaves BursaryLK untouched.
    ''' </summary>
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            Dim lk = GetAvailableLK(Of LKBursaryViewModel)()
            If lk IsNot Nothing Then
                Return lk.ToList
            Else
                If BursaryLK IsNot Nothing Then Return (From l In BursaryLK Where l.Archive = False).ToList Else Return Nothing
            End If
        End Get
    End Property

    Private m_VATCodeLK As List(Of LKVATCodeViewModel)
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.VATCodeLK
            Return m_VATCodeLK
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            If ChangePropertyValue(m_VATCodeLK, value, "") Then RaisePropertyChanged("VATCodeLK")
        End Set
    End Property

    ''' <summary>
    ''' An empty sequence from GetAvailableLK is not Nothing, so it yields an empty list and
    ''' VATCodeLK is not consulted at all.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Dim lk = GetAvailableLK(Of LKVATCodeViewModel)()
            If lk IsNot Nothing Then
                Return lk.ToList
            Else
                If VATCodeLK IsNot Nothing Then Return (From l In VATCodeLK Where l.Archive = False).ToList Else Return Nothing
            End If
        End Get
    End Property

    Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)
    Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.InterestSourceLK
            Return m_InterestSourceLK
        End Get
        Set(value As List(Of LKInterestSourceViewModel))
            If ChangePropertyValue(m_InterestSourceLK, value, "") Then RaisePropertyChanged("InterestSourceLK")
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing rather than an empty list when neither source exists, so anything bound to
    ''' this must cope with Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableInterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            Dim lk = GetAvailableLK(Of LKInterestSourceViewModel)()
            If lk IsNot Nothing Then
                Return lk.ToList
            Else
                If InterestSourceLK IsNot Nothing Then Return (From l In InterestSourceLK Where l.Archive = False).ToList Else Return Nothing
            End If
        End Get
    End Property

    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            ' While attached, the parent's list wins. The setter raises PropertyChanged for
            ' "TortenixForm" only on a change.
            If ParentCollection IsNot Nothing Then Return ParentCollection.TortenixFormLK
            ' Returned only while ParentCollection is Nothing; once attached, the value kept here
            ' is bypassed.
            Return m_TortenixFormLK
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            If ChangePropertyValue(m_TortenixFormLK, value, "") Then RaisePropertyChanged("TortenixFormLK")
        End Set
    End Property

    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            Dim lk = GetAvailableLK(Of LKTortenixFormViewModel)()
            If lk IsNot Nothing Then
                Return lk.ToList
            Else
                If TortenixFormLK IsNot Nothing Then Return (From l In TortenixFormLK Where l.Archive = False).ToList Else Return Nothing
            End If
        End Get
    End Property

    Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.LeaveReasonLK
            Return m_LeaveReasonLK
        End Get
        Set(value As List(Of LKLeaveReasonViewModel))
            If ChangePropertyValue(m_LeaveReasonLK, value, "") Then RaisePropertyChanged("LeaveReasonLK")
        End Set
    End Property

    ''' <summary>
    ''' The same two-step lookup as the other Available lists. Archived leave reasons are dropped
    ''' only on the fallback path.
    ''' </summary>
    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            Dim lk = GetAvailableLK(Of LKLeaveReasonViewModel)()
            If lk IsNot Nothing Then
                Return lk.ToList
            Else
                If LeaveReasonLK IsNot Nothing Then Return (From l In LeaveReasonLK Where l.Archive = False).ToList Else Return Nothing
            End If
        End Get
    End Property

    Private m_GenreLK As List(Of LKGenreViewModel)
    Public Property GenreLK As List(Of LKGenreViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.GenreLK
            Return m_GenreLK
        End Get
        Set(value As List(Of LKGenreViewModel))
            If ChangePropertyValue(m_GenreLK, value, "") Then RaisePropertyChanged("GenreLK")
        End Set
    End Property

    ''' <summary>
    ''' Archive filtering is applied only when GetAvailableLK yields Nothing; otherwise its entries
    ''' are returned whatever their Archive flag.
    ''' </summary>
    Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
        Get
            Dim lk = GetAvailableLK(Of LKGenreViewModel)()
            If lk IsNot Nothing Then
                Return lk.ToList
            Else
                If GenreLK IsNot Nothing Then Return (From l In GenreLK Where l.Archive = False).ToList Else Return Nothing
            End If
        End Get
    End Property

    Private m_SubjectLK As List(Of LKSubjectViewModel)
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.SubjectLK
            Return m_SubjectLK
        End Get
        Set(value As List(Of LKSubjectViewModel))
            If ChangePropertyValue(m_SubjectLK, value, "") Then RaisePropertyChanged("SubjectLK")
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern: GetAvailableLK's list if it yields one, else the non-archived
    ''' SubjectLK entries, else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            Dim lk = GetAvailableLK(Of LKSubjectViewModel)()
            If lk IsNot Nothing Then
                Return lk.ToList
            Else
                If SubjectLK IsNot Nothing Then Return (From l In SubjectLK Where l.Archive = False).ToList Else Return Nothing
            End If
        End Get
    End Property

    Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.ExamBoardLK
            Return m_ExamBoardLK
        End Get
        Set(value As List(Of LKExamBoardViewModel))
            If ChangePropertyValue(m_ExamBoardLK, value, "") Then RaisePropertyChanged("ExamBoardLK")
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern, with ExamBoardLK as the fallback list.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            Dim lk = GetAvailableLK(Of LKExamBoardViewModel)()
            If lk IsNot Nothing Then
                Return lk.ToList
            Else
                If ExamBoardLK IsNot Nothing Then Return (From l In ExamBoardLK Where l.Archive = False).ToList Else Return Nothing
            End If
        End Get
    End Property

    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.ExamBoardGradeLK
            Return m_ExamBoardGradeLK
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            If ChangePropertyValue(m_ExamBoardGradeLK, value, "") Then RaisePropertyChanged("ExamBoardGradeLK")
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern, with ExamBoardGradeLK as the fallback list.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            Dim lk = GetAvailableLK(Of LKExamBoardGradeViewModel)()
            If lk IsNot Nothing Then
                Return lk.ToList
            Else
                If ExamBoardGradeLK IsNot Nothing Then Return (From l In ExamBoardGradeLK Where l.Archive = False).ToList Else Return Nothing
            End If
        End Get
    End Property

    Private m_LearningDurationLK As List(Of LKLearningDurationViewModel)
    Public Property LearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.LearningDurationLK
            Return m_LearningDurationLK
        End Get
        Set(value As List(Of LKLearningDurationViewModel))
            If ChangePropertyValue(m_LearningDurationLK, value, "") Then RaisePropertyChanged("LearningDurationLK")
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern, with LearningDurationLK as the fallback list.
    ''' </summary>
    Public ReadOnly Property AvailableLearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            Dim lk = GetAvailableLK(Of LKLearningDurationViewModel)()
            If lk IsNot Nothing Then
                Return lk.ToList
            Else
                If LearningDurationLK IsNot Nothing Then Return (From l In LearningDurationLK Where l.Archive = False).ToList Else Return Nothing
            End If
        End Get
    End Property

    Private m_ContactTagLK As List(Of LKContactTagViewModel)
    ''' <summary>
    ''' Shadows hides a base member of the same name, so code that holds this object through a
    ''' base-class reference reaches that member instead. Unlike the other lookup lists, the setter
    ''' assigns the field directly and raises no PropertyChanged.
    ''' </summary>
    Public Shadows Property ContactTagLK As List(Of LKContactTagViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.ContactTagLK
            Return m_ContactTagLK
        End Get
        Set(value As List(Of LKContactTagViewModel))
            m_ContactTagLK = value
        End Set
    End Property

    ''' <summary>
    ''' Also shadows a base member. While attached it returns the parent's AvailableContactTagLK and
    ''' does not call GetAvailableLK. While unattached, ContactTagLK must already be set, because
    ''' the query runs over it with no Nothing check.
    ''' </summary>
    Public Shadows ReadOnly Property AvailableContactTagLK As List(Of LKContactTagViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.AvailableContactTagLK
            Return (From d In ContactTagLK Where d.Archive = False).ToList
        End Get
    End Property

    ''' <summary>
    ''' Cache of the audition entry whose ID matched Audition at the last lookup or set.
    ''' </summary>
    Private m_Audition_AuditionLK As LKAuditionViewModel
    Public Property Audition_AuditionLK As LKAuditionViewModel
        Get
            ' When the owning record card is exactly an AuditionViewModel (a subclass does not
            ' match), that card's own audition is returned, and the Audition ID and the cached
            ' entry are ignored. V5 holds no audition record card of its own, so the card is
            ' known by its type name and read late-bound.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType.Name = "AuditionViewModel" Then
                Return CObj(ParentCollection.ParentRecordCardViewModel).LKAuditionViewModel
            Else
                ' Nothing is returned when the list that would be searched is missing: the
                ' parent's AuditionLK when attached, this item's own AuditionLK otherwise.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.AuditionLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso AuditionLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is reused only while its ID still equals Audition. For example, if
                    ' Audition moves from A to B, the cached entry with ID A fails this test and a
                    ' new search runs. When no entry has the ID, the cache stays Nothing, so the
                    ' search repeats on every read.
                    If m_Audition_AuditionLK Is Nothing OrElse m_Audition_AuditionLK.ID <> Audition Then
                        m_Audition_AuditionLK = Nothing
                        ' The first entry with a matching ID wins, so if the list held two entries
                        ' with one ID, only the earlier one would ever be returned.
                        If ParentCollection IsNot Nothing Then
                            For Each lk In ParentCollection.AuditionLK
                                If lk.ID = Audition Then
                                    m_Audition_AuditionLK = lk
                                    Exit For
                                End If
                            Next
                        Else
                            For Each lk In AuditionLK
                                If lk.ID = Audition Then
                                    m_Audition_AuditionLK = lk
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    Return m_Audition_AuditionLK
                End If
            End If
        End Get
        Set(value As LKAuditionViewModel)
            ' The value is stored even when it is Nothing or already matches Audition. Only a
            ' non-Nothing entry with a different ID updates Audition and sets Modified. Assigning
            ' Nothing leaves Audition as it was, so the next read misses the cache and resolves
            ' the old entry again from Audition.
            m_Audition_AuditionLK = value
            If m_Audition_AuditionLK IsNot Nothing AndAlso Audition <> m_Audition_AuditionLK.ID Then
                Audition = m_Audition_AuditionLK.ID
                ' When Attached, the change is flagged on ParentCollection rather than on this
                ' item.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' In design mode a placeholder is returned without touching Audition_AuditionLK. Otherwise the
    ''' result is Nothing whenever no audition entry resolves.
    ''' </summary>
    Public ReadOnly Property Audition_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim lk As LKAuditionViewModel = Audition_AuditionLK
            If lk Is Nothing Then Return Nothing
            Return lk.DisplayName
        End Get
    End Property

    <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
    Public ReadOnly Property Audition_AuditionDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(AuditionDsc Value)"
            ' Every Audition_* value is read through Audition_AuditionLK, so each read can trigger
            ' the lookup search when the cache is stale.
            Dim lk As LKAuditionViewModel = Audition_AuditionLK
            If lk Is Nothing Then Return Nothing
            Return lk.AuditionDsc
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets the first say. If it returns True, strResult as left after that call is
    ''' returned. Otherwise GetTextString is called with the key AuditionDsc and the text
    ''' "Audition".
    ''' </summary>
    Public ReadOnly Property Audition_AuditionDsc_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("Audition_AuditionDsc", strResult) Then
                strResult = EnsembleViewModel.GetTextString("AuditionDsc", "Audition")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' AsDefined and any value not listed hide the field. HideWhenNull hides it only in read-only
    ''' view mode when the description is empty. In Visual Basic, comparing a string with = treats
    ''' Nothing and "" as equal, so a missing audition also hides it.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AsDefined : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNull
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Audition_AuditionDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "AuditionCode", MaxLength:=30)>
    Public ReadOnly Property Audition_AuditionCode As String
        Get
            ' The design-mode placeholder keeps the designer from resolving a real audition entry.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(AuditionCode Value)"
            Dim lk As LKAuditionViewModel = Audition_AuditionLK
            If lk Is Nothing Then Return Nothing
            Return lk.AuditionCode
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionCode_Label As String
        Get
            Dim strResult As String = ""
            ' The label lookup falls back to the key AuditionCode with the text "Audition Code"
            ' when no user label is supplied.
            If Not UserGetLabelDsc("Audition_AuditionCode", strResult) Then
                strResult = EnsembleViewModel.GetTextString("AuditionCode", "Audition Code")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Same rules as Audition_AuditionDsc_Visible, with the check applied to Audition_AuditionCode.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionCode")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AsDefined : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNull
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Audition_AuditionCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "ServiceType")>
    Public ReadOnly Property Audition_ServiceType As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKAuditionViewModel = Audition_AuditionLK
            If lk Is Nothing Then Return Nothing
            Return lk.ServiceType
        End Get
    End Property

    Public ReadOnly Property Audition_ServiceType_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("Audition_ServiceType", strResult) Then
                strResult = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Both branches under HideWhenNull return True, so this setting never hides the service type.
    ''' Only AsDefined or an unlisted value hides it.
    ''' </summary>
    Public ReadOnly Property Audition_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ServiceType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AsDefined : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNull
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "StartDate")>
    Public ReadOnly Property Audition_StartDate As Date
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim lk As LKAuditionViewModel = Audition_AuditionLK
            ' Returning Nothing from a Date property yields Date's default value. The HideWhenNull
            ' check in Audition_StartDate_Visible compares against that value.
            If lk Is Nothing Then Return Nothing
            Return lk.StartDate
        End Get
    End Property

    Public ReadOnly Property Audition_StartDate_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue("Audition_StartDate", strResult) Then
                ' Formatted as dd-MMM-yy under the current UI culture, so the month abbreviation
                ' follows the UI language. When no audition resolves, Date's default value is
                ' formatted rather than an empty string.
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_StartDate)
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property Audition_StartDate_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("Audition_StartDate", strResult) Then
                strResult = EnsembleViewModel.GetTextString("StartDate", "Start Date")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property Audition_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_StartDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AsDefined : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNull
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Comparing a Date with Nothing tests for the default value. A missing
                        ' audition and an audition whose StartDate is unset both hide the field in
                        ' read-only mode.
                        If Audition_StartDate = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAudition", "EndDate")>
    Public ReadOnly Property Audition_EndDate As Date
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim lk As LKAuditionViewModel = Audition_AuditionLK
            ' As with the start date, no resolved audition yields Date's default value rather than
            ' an error.
            If lk Is Nothing Then Return Nothing
            Return lk.EndDate
        End Get
    End Property

    Public ReadOnly Property Audition_EndDate_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue("Audition_EndDate", strResult) Then
                ' Same pattern and culture as Audition_StartDate_Formatted; a user-formatted value
                ' from UserGetFormattedValue takes precedence.
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_EndDate)
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property Audition_EndDate_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("Audition_EndDate", strResult) Then
                strResult = EnsembleViewModel.GetTextString("EndDate", "End Date")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property Audition_EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EndDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AsDefined : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideWhenNull
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' As with the start date, read-only mode hides the field when EndDate
                        ' equals Date's default value, which includes the case where no audition
                        ' resolves.
                        If Audition_EndDate = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

End Class
