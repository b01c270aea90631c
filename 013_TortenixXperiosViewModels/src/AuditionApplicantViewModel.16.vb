' Adds read-only display properties to the audition applicant view model, each mirroring a field
' of the linked subsidy or VAT code lookup and paired with a label and visibility property, plus
' audition-specific overrides of the pupil-activity base. Value properties read through
' Subsidy_SubsidyLK or VATCode_VATCodeLK. They return fixed placeholders in design mode and the
' type's default value when the lookup is absent. Label properties ask UserGetLabelDsc first and
' fall back to XperiosLanguage, while visibility properties ask UserCodeCheckVisibility first and
' fall back to ViewMode. Loading runs the base item load, then fetches the audition applicant
' lookup, stamps it with the subsidy and gives it the descriptions of siblings found among the
' other applicants in the same parent collection.
Imports Tortenix.Xperios.Core

Partial Public Class AuditionApplicantViewModel


    ''' <summary>
    ''' Visibility rule used by every *_Visible property here: an explicit Hide or Show from
    ''' UserCodeCheckVisibility wins, and any result other than the three listed hides. Notspecified
    ''' falls through to the ViewMode check. For this field both ViewMode branches give True, so it
    ''' shows unless user code hides it.
    ''' </summary>
    Public ReadOnly Property Subsidy_FromSchoolYear_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("Subsidy_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            retval = True
                        Case Else
                            retval = True
                    End Select
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    <VSEditor("tblSubsidy", "ToSchoolYear")>
    Public ReadOnly Property Subsidy_ToSchoolYear As Byte
        Get
            ' Design mode returns a fixed 1 so the designer has a value to show; at run time the
            ' value is read from the subsidy lookup.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Subsidy_SubsidyLK Is Nothing Then
                    ' Return Nothing in a Byte property yields 0, so a missing subsidy lookup
                    ' reads as school year 0 rather than as null.
                    Return Nothing
                Else
                    Return Subsidy_SubsidyLK.ToSchoolYear
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Subsidy_ToSchoolYear_Label As String
        Get
            ' retval starts empty and is passed ByRef. The If operator evaluates the
            ' UserGetLabelDsc call before choosing a branch, so when the override returns True the
            ' text it wrote into retval is returned. The override in this class has no case for
            ' Subsidy_ToSchoolYear, so the result is GetLanguageString("ToSchoolYear", "To School
            ' Year").
            Dim retval As String = ""
            retval = If(
                        UserGetLabelDsc("Subsidy_ToSchoolYear", retval),
                        retval,
                        XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year"))

            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Subsidy_FromSchoolYear_Visible: visible in every view mode unless user code
    ''' answers Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property Subsidy_ToSchoolYear_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("Subsidy_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            retval = True
                        Case Else
                            retval = True
                    End Select
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    <VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property Subsidy_LimitToOne As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If Subsidy_SubsidyLK Is Nothing Then
                    ' Nothing converts to False for a Boolean, so a missing subsidy lookup cannot
                    ' be told apart from a stored False.
                    Return Nothing
                Else
                    Return Subsidy_SubsidyLK.LimitToOne
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Subsidy_LimitToOne_Label As String
        Get
            Dim retval As String = ""
            retval = If(
                        UserGetLabelDsc("Subsidy_LimitToOne", retval),
                        retval,
                        XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One"))

            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches give True, so only UserCodeCheckVisibility can hide this field.
    ''' </summary>
    Public ReadOnly Property Subsidy_LimitToOne_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("Subsidy_LimitToOne")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            retval = True
                        Case Else
                            retval = True
                    End Select
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property Subsidy_OfferApplicants As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If Subsidy_SubsidyLK Is Nothing Then
                    ' As with LimitToOne, a missing lookup reads as False.
                    Return Nothing
                Else
                    Return Subsidy_SubsidyLK.OfferApplicants
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Subsidy_OfferApplicants_Label As String
        Get
            Dim retval As String = ""
            retval = If(
                        UserGetLabelDsc("Subsidy_OfferApplicants", retval),
                        retval,
                        XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants"))

            Return retval
        End Get
    End Property

    Public ReadOnly Property Subsidy_OfferApplicants_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("Subsidy_OfferApplicants")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            retval = True
                        Case Else
                            retval = True
                    End Select
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    Public ReadOnly Property Subsidy_Archive_Label As String
        Get
            ' Uses the same language key "Archive" as VATCode_Archive_Label, so both show the same
            ' translated text unless UserGetLabelDsc supplies one per property.
            Dim retval As String = ""
            retval = If(
                        UserGetLabelDsc("Subsidy_Archive", retval),
                        retval,
                        XperiosLanguage.GetLanguageString("Archive", "Archive"))

            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Visible in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property Subsidy_Archive_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("Subsidy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            retval = True
                        Case Else
                            retval = True
                    End Select
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=30 is handed to VSEditor only; the getter returns the lookup text without
    ''' trimming it.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a placeholder string in place of the lookup description.
                Return "(VATCodeDsc Value)"
            Else
                If VATCode_VATCodeLK Is Nothing Then
                    ' Returns a null string. VB's = operator treats Nothing like "", so
                    ' VATCode_VATCodeDsc_Visible hides the field in view mode when the lookup is
                    ' missing.
                    Return Nothing
                Else
                    Return VATCode_VATCodeLK.VATCodeDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim retval As String = ""
            retval = If(
                        UserGetLabelDsc("VATCode_VATCodeDsc", retval),
                        retval,
                        XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode"))

            Return retval
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In view mode an empty description hides the field. A lookup whose
                            ' VATCodeDsc is "" gives False, as does a missing lookup, because
                            ' Nothing compares equal to "". Any other text gives True. Every
                            ' non-view mode shows it.
                            retval = If(VATCode_VATCodeDsc = "", False, True)
                        Case Else
                            retval = True
                    End Select
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                If VATCode_VATCodeLK Is Nothing Then
                    ' Nothing becomes 0D for a Decimal, so without a lookup the rate reads as
                    ' zero.
                    Return Nothing
                Else
                    Return VATCode_VATCodeLK.VATRate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim retval As String = ""

            ' UserGetFormattedValue in this class returns False for every name, so this falls to
            ' String.Format under the current culture. A rate of 12.5D renders as "12.5" or "12,5"
            ' depending on the culture's decimal separator.
            retval = If(
                       UserGetFormattedValue("VATCode_VATRate", retval),
                       retval,
                       String.Format("{0}", VATCode_VATRate))

            Return retval
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim retval As String = ""
            retval = If(
                        UserGetLabelDsc("VATCode_VATRate", retval),
                        retval,
                        XperiosLanguage.GetLanguageString("VATRate", "VATRate"))

            Return retval
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In view mode a zero rate hides the field. This also covers a missing
                            ' lookup, since the rate then reads 0D, and a stored rate of exactly 0
                            ' is hidden in the same way.
                            retval = If(VATCode_VATRate = 0, False, True)
                        Case Else
                            retval = True
                    End Select
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VATCodeRef Value)"
            Else
                If VATCode_VATCodeLK Is Nothing Then
                    Return Nothing
                Else
                    Return VATCode_VATCodeLK.VATCodeRef
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Label As String
        Get
            Dim retval As String = ""
            retval = If(
                        UserGetLabelDsc("VATCode_VATCodeRef", retval),
                        retval,
                        XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref"))

            Return retval
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Same empty-string test as the description: in view mode the field
                            ' hides when the reference is "" or the lookup is missing.
                            retval = If(VATCode_VATCodeRef = "", False, True)
                        Case Else
                            retval = True
                    End Select
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim retval As String = ""
            retval = If(
                        UserGetLabelDsc("VATCode_Archive", retval),
                        retval,
                        XperiosLanguage.GetLanguageString("Archive", "Archive"))

            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Visible in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            retval = True
                        Case Else
                            retval = True
                    End Select
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    Public ReadOnly Property Subjects_Header() As String
        Get
            ' Goes straight to the language string with no UserGetLabelDsc hook, so the override
            ' below cannot rename this header.
            Return XperiosLanguage.GetLanguageString("Subjects_Header", "Subjects")
        End Get
    End Property

    Public Property AuditionDetails_Expanded() As Boolean
        Get
            Return m_AuditionDetails_Expanded
        End Get
        Set(value As Boolean)
            ' ChangePropertyValue decides whether the stored flag changed, and the change is
            ' raised only in that case. Setting True while already True therefore does nothing,
            ' and collapsing starts no load.
            If ChangePropertyValue(m_AuditionDetails_Expanded, value) Then
                RaisePropertyChanged("AuditionDetails_Expanded")
                ' The subsidy content load runs on a thread-pool task that is not awaited, so the
                ' setter returns before loading finishes.
                If value = True Then Task.Run(Sub() AuditionApplicantsCollection.LoadContentForSubsidy(Me))
            End If
        End Set
    End Property

    Public Overrides Property ServiceType As System.Guid
        Get
            ' Design mode gets Guid.Empty. At run time the "ServiceType" value of the
            ' pupil-activity lookup is preferred when that lookup exists, and Audition_ServiceType
            ' is used otherwise.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Empty
            End If
            Return If(LKPupilActivityViewModel Is Nothing, Audition_ServiceType, LKPupilActivityViewModel.GetValue(Of Guid)("ServiceType"))
        End Get
        Set(value As System.Guid)
            ' Any assignment throws, so bindings and callers must treat ServiceType as read-only.
            Throw New Exception("Setting ServiceType Not Implemented")
        End Set
    End Property

    Protected Friend Overrides ReadOnly Property LKServiceTypeViewModel As LKServiceTypeViewModel
        Get
            ' Supplies the base class's service-type lookup from this view model's
            ' ServiceType_ServiceTypeLK.
            Return ServiceType_ServiceTypeLK
        End Get
    End Property

    ''' <summary>
    ''' The empty setter discards assigned values, so StartDate stays Nothing whatever a caller
    ''' assigns.
    ''' </summary>
    Public Overrides Property StartDate() As Date?
        Get
            ' An audition applicant keeps no start date.
            Return Nothing
        End Get
        Set(value As Date?)

        End Set
    End Property

    ' --------
    ' Overrides
    ' --------
    Public Overrides ReadOnly Property ActivityDsc() As String
        Get
            ' When the list belongs to an audition, the description comes from that parent
            ' audition, with ParentViewModel taken as an AuditionViewModel. Otherwise it comes
            ' from the audition applicant lookup, or from Audition_DisplayName when that lookup is
            ' not loaded.
            If ParentCollection.ParentViewModelIsAudition Then
                Dim auditionVM As AuditionViewModel = ParentCollection.ParentViewModel
                Return auditionVM.AuditionDsc
            Else
                Return If(LKAuditionApplicantViewModel Is Nothing, Audition_DisplayName, LKAuditionApplicantViewModel.AuditionDsc)
            End If
        End Get
    End Property

    Public Overrides Property AcademicYear() As Guid?
        Get
            ' Under an event parent the year comes from Audition_AcademicYear even if a lookup is
            ' loaded. Elsewhere the loaded lookup's year takes precedence. The empty setter
            ' ignores assignments.
            If ParentCollection.ParentViewModelIsEvent Then
                Return Audition_AcademicYear
            Else
                Return If(LKAuditionApplicantViewModel Is Nothing, Audition_AcademicYear, LKAuditionApplicantViewModel.AcademicYear)
            End If
        End Get
        Set(value As Guid?)

        End Set
    End Property

    Public ReadOnly Property Name_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Name_Label", "Name")
        End Get
    End Property

    Public ReadOnly Property PupilDetailsHeader_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilDetails_Label", "Pupil Details")
        End Get
    End Property

    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        ' Selecting the first tab (index 0) loads audition evidence before the base handler runs;
        ' other tab indexes go straight to the base.
        Select Case NewTabIndex
            Case 0
                Await LoadLookupAuditionEvidenceAsync()
        End Select
        Await MyBase.TabIndexChangedAsync(NewTabIndex)
    End Function

    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            ' Fixed English captions bypass the language lookup for these names. Returning True
            ' makes label getters such as those above use FormattedValue as written.
            Case "ServicePointFunctionID_ServicePointFunctionDsc"
                FormattedValue = "Operator"
                Return True
            Case "DiscountCodeID_DiscountCodeDsc"
                ' This caption is the current value of DiscountCodeID_DiscountCodeDsc itself, so
                ' the label changes with the selected discount code.
                FormattedValue = DiscountCodeID_DiscountCodeDsc
                Return True
            Case "Study1_ExamDate"
                FormattedValue = "Exam Date"
                Return True
            ' Both study slots share one caption per field; for example, Study1_Months and
            ' Study2_Months both read "Years/Months".
            Case "Study2_Months", "Study1_Months"
                FormattedValue = "Years/Months"
                Return True
            Case "Study1_ExamGrade", "Study2_ExamGrade"
                FormattedValue = "Exam Grade"
                Return True
            Case "Study1_CurrentTeacherName", "Study2_CurrentTeacherName"
                FormattedValue = "Current Teacher"
                Return True
            Case "Study1_CurrentlyLearningAt", "Study2_CurrentlyLearningAt"
                FormattedValue = "Currently Learning at"
                Return True
            Case "Study1_EstimatedCurrentGrade", "Study2_EstimatedCurrentGrade"
                FormattedValue = "Current Estimated Grade"
                Return True
            Case Else
                ' Every other name returns False and leaves FormattedValue untouched, so callers
                ' fall back to their language string.
                Return False
        End Select
    End Function

    Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean
        ' There are no cases, so every property keeps its default formatting, as
        ' VATCode_VATRate_Formatted shows.
        Select Case propertyName
            Case Else
                Return False
        End Select
    End Function

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' The base bookkeeping runs first; then CheckCalculationRequired receives the name of the
        ' changed property.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        CheckCalculationRequired(PropertyName)
    End Sub

    ' --------
    ' Methods
    ' --------
    Protected Friend Overrides Async Function CalculateValuesAsync(
        AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of Models.CalculationOutput))

        ' Completes at once with a fresh reply context and makes no server round trip.
        Return Await Task.FromResult(New ServerObjectReplyContext(Of Models.CalculationOutput))
    End Function


    ''' <summary>
    ''' A single logger is shared by all instances of the class.
    ''' </summary>
    Private Shared ReadOnly logger As New Client.Logger

    ''' <summary>
    ''' The list the applicant stands in, whose applicants its audition details load through.
    ''' </summary>
    Private ReadOnly Property AuditionApplicantsCollection As PupilActivityViewModelCollection
        Get
            Return ParentCollection
        End Get
    End Property

    ''' <summary>
    ''' The applicants of that list (none without a list), among which the sibling list is found.
    ''' </summary>
    Private ReadOnly Property AduitionApplicantCollection As IEnumerable(Of AuditionApplicantViewModel)
        Get
            ' Without a parent collection an empty list is returned, so the sibling query finds
            ' nothing instead of failing.
            If ParentCollection Is Nothing Then Return New List(Of AuditionApplicantViewModel)
            ' OfType skips entries of VmList that are not audition applicants.
            Return ParentCollection.VmList.OfType(Of AuditionApplicantViewModel)()
        End Get
    End Property

    Private Async Function LoadLKAuditionApplicantItemsAsync() As Task(Of ServerReplyContext)
        logger.Debug("LoadEventActivityLookupAsync Started")

        If LKAuditionApplicantViewModel Is Nothing Then
            ' With no audition applicant lookup there is nothing to fetch, so a new
            ' ServerReplyContext is returned without a server call.
            Return New ServerReplyContext
        Else
            Dim dataprovider As Client.XperiosClient = New Client.XperiosClient()
            ' Fetches the lookup's activity item from the server through a new XperiosClient on
            ' each call.
            Dim serverReply = Await dataprovider.GetServerObjectAsync(LKAuditionApplicantViewModel, Tortenix.Xperios.Core.ServerObjectCommandEnum.GetActivityItem)
            ' The lookup's SubsidyID is set and the sibling list rebuilt only after an Ok reply.
            ' Any other status is passed back with neither step done.
            If serverReply.Status = ServerReplyCodeEnum.Ok Then
                LKAuditionApplicantViewModel.SetValue("SubsidyID", Subsidy)
                ' Selects the SiblingDsc of every other applicant in the same parent collection
                ' whose loaded lookup carries the same non-null SiblingID. This applicant is
                ' excluded by comparing AuditionApplicantID with ActivityID. For example, if A, B
                ' and C share SiblingID S and D has none, A's list holds the descriptions of B and
                ' C. Applicants whose lookups are not loaded are skipped.
                Dim siblingQuery = From sItem In AduitionApplicantCollection
                                   Where sItem.LKAuditionApplicantViewModel IsNot Nothing
                                   Where sItem.LKAuditionApplicantViewModel.SiblingID IsNot Nothing
                                   Where sItem.LKAuditionApplicantViewModel.AuditionApplicantID <> ActivityID
                                   Where sItem.LKAuditionApplicantViewModel.SiblingID = LKAuditionApplicantViewModel.SiblingID
                                   Select sItem.LKAuditionApplicantViewModel.SiblingDsc

                ' ToList runs the deferred query now, so the list is a snapshot of the collection
                ' at this moment and does not update when other applicants load later.
                LKAuditionApplicantViewModel.SiblingList = siblingQuery.ToList
            End If
            Return serverReply
        End If
    End Function

    ' ---------------------------
    ' OVERRIDE FOR EVENTACTIVITY 
    ' -----------------------------
    Public Overrides Async Function EnsurePupilActivityItemLoadedAsync() As Task(Of ServerReplyContext)
        ' The base item loads first. The audition applicant lookup load follows only on an Ok
        ' status, and its reply then replaces the base reply as the result.
        Dim serverReply As ServerReplyContext = Await MyBase.EnsurePupilActivityItemLoadedAsync()
        If serverReply.Status = ServerReplyCodeEnum.Ok Then
            Return Await LoadLKAuditionApplicantItemsAsync()
        Else
            Return serverReply
        End If
    End Function

    Public Async Function LoadLookupAuditionEvidenceAsync() As Task(Of ServerReplyContext)
        ' Completes immediately with a new reply context, so awaiting it on tab 0 adds no server
        ' work.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Protected Friend Overrides ReadOnly Property ServiceTypeCategory As Models.ServiceTypeModel.ServiceTypeCategoryEnum
        Get
            ' Reports this activity's category as Audition to any code that reads
            ' ServiceTypeCategory.
            Return Models.ServiceTypeModel.ServiceTypeCategoryEnum.Audition
        End Get
    End Property

End Class
