' Supplies the display-facing side of an exam session applicant. This covers the VAT code
' reference with its label and visibility, localized headers, and overrides that take service
' type, academic year and activity description from lookup view models or the parent context.
' Label properties first ask UserGetLabelDsc for an override and otherwise fall back to a language
' string. Visibility properties first ask UserCodeCheckVisibility and use ViewMode only when it
' returns Notspecified. The grade lookup list is filled lazily by
' LoadExamSessionExamGradeLookupAsync, which the ExamDetails_IsExpanded setter starts, and
' SelectedLKExamSessionGradeViewModel matches the current grade against that list by ID.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel

    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeRef As String
        Get
            ' In design mode a fixed placeholder is shown, so the designer needs no loaded lookup;
            ' otherwise the null-conditional yields Nothing when VATCode_VATCodeLK is Nothing.
            If IsDesignMode Then
                Return "(VATCodeRef Value)"
            Else
                Return VATCode_VATCodeLK?.VATCodeRef
            End If
        End Get
    End Property
    Public ReadOnly Property VATCode_VATCodeRef_Label As String
        Get
            Dim VisibleLabelDsc As String = ""
            ' This class's UserGetLabelDsc answers only for "DiscountCodeAmt", so for this name it
            ' returns False and the language string key "VATCodeRef" with default "VATCode Ref"
            ' supplies the text.
            If UserGetLabelDsc("VATCode_VATCodeRef", VisibleLabelDsc) = False Then
                VisibleLabelDsc = XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
            End If
            Return VisibleLabelDsc
        End Get
    End Property
    Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
        Get
            ' For this name UserCodeCheckVisibility defers to the base class; Hide and Show decide
            ' outright, and only Notspecified falls through to the view-mode check.
            Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' VB's string = treats Nothing as "", so in Read mode the field is
                            ' hidden both when the reference is empty and when the VAT code lookup
                            ' is missing.
                            If VATCode_VATCodeRef = "" Then Return False
                        Case Else

                    End Select
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled cases.
            Return False
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim VisibleLabelDsc As String = ""
            If UserGetLabelDsc("VATCode_Archive", VisibleLabelDsc) = False Then
                VisibleLabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return VisibleLabelDsc
        End Get
    End Property
    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The Delete case has no body, so every view mode reaches Return True and,
                    ' unlike VATCodeRef, the field is not hidden when empty.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Delete
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Private m_ExamDetails_IsExpanded As Boolean
    ''' <summary>
    ''' Holds the last lookup load so that toggling ExamDetails_IsExpanded again while it runs does
    ''' not start a second concurrent load.
    ''' </summary>
    Private m_ExamGradeLookupLoadTask As Task
    Public Property ExamDetails_IsExpanded As Boolean
        Get
            Return m_ExamDetails_IsExpanded
        End Get
        Set(value As Boolean)
            ' Any change, including collapsing, starts the grade lookup load on a background task
            ' without awaiting it, unless a load is still running. After the first successful load
            ' the call returns at once, so only the first change fetches anything.
            If ChangePropertyValue(m_ExamDetails_IsExpanded, value) Then
                RaisePropertyChanged("ExamDetails_IsExpanded")
                ' A failed load leaves ExamSessionGradeLK as Nothing, so the next change of this
                ' property after the task finishes tries the load again.
                If m_ExamGradeLookupLoadTask Is Nothing OrElse m_ExamGradeLookupLoadTask.IsCompleted Then
                    ' The task is stored but not awaited, so the setter returns before the lookup
                    ' arrives and the list is assigned from a thread-pool thread.
                    m_ExamGradeLookupLoadTask = Task.Run(Async Function()
                                                             Await LoadExamSessionExamGradeLookupAsync()
                                                         End Function)
                End If
            End If
        End Set
    End Property
    Private m_ExamSessionViewModel As ExamSessionViewModel
    Public Property ExamSessionViewModel As ExamSessionViewModel
        Get
            Return m_ExamSessionViewModel
        End Get
        Set(value As ExamSessionViewModel)
            If ChangePropertyValue(m_ExamSessionViewModel, value) Then
                RaisePropertyChanged("ExamSessionViewModel")
            End If
        End Set
    End Property

    Private m_ExamSessionGradeLK As List(Of LKExamSessionGradeViewModel)
    Public Property ExamSessionGradeLK As List(Of LKExamSessionGradeViewModel)
        Get
            Return m_ExamSessionGradeLK
        End Get
        Set(value As List(Of LKExamSessionGradeViewModel))
            If ChangePropertyValue(m_ExamSessionGradeLK, value) Then
                RaisePropertyChanged("ExamSessionGradeLK")
            End If
        End Set
    End Property
    Public ReadOnly Property SelectedLKExamSessionGradeViewModel As LKExamSessionGradeViewModel
        Get
            ' Returns Nothing until the lookup list has loaded, and also when no grade is
            ' currently set.
            If ExamSessionGradeLK Is Nothing Then
                Return Nothing
            End If
            Dim LkData As LKExamSessionGradeViewModel = Me.ExamSessionGrade_ExamSessionGradeLK
            If LkData Is Nothing Then Return Nothing
            ' Matching by ID returns the instance held in ExamSessionGradeLK rather than the
            ' current grade object, so a binding against the list items receives one of those
            ' items.
            Return ExamSessionGradeLK.Where(Function(t) t.ID = LkData.ID).FirstOrDefault
        End Get
    End Property

    Public Overrides Property ServiceType As Guid
        Get
            If IsDesignMode Then Return Guid.Empty

            ' Prefers the "ServiceType" value of LKPupilActivityViewModel when it exists,
            ' otherwise uses ExamSession_ServiceType; design mode always gives Guid.Empty.
            Return If(Me.LKPupilActivityViewModel IsNot Nothing, Me.LKPupilActivityViewModel.GetValue(Of Guid)("ServiceType"), ExamSession_ServiceType)
        End Get
        Set(value As Guid)
            ' Any assignment raises an exception, so callers must treat ServiceType as read-only
            ' here.
            Throw New Exception("Setting ServiceType Not Implemented")
        End Set
    End Property

    Public Overrides Property StartDate As Date?
        Get
            ' The getter defers to the base value while the empty setter discards assignments, so
            ' StartDate cannot be changed through this class.
            Return MyBase.StartDate
        End Get
        Set(value As Date?)

        End Set
    End Property
    Public Overrides ReadOnly Property ActivityDsc As String
        Get
            ' Under an exam session parent the description is empty. Otherwise it comes from
            ' LKExamSessionApplicantViewModel, and is empty when that is Nothing.
            If Me.ParentCollection.ParentViewModelIsExamSession Then
                Return ""
            End If
            Return If(Me.LKExamSessionApplicantViewModel?.ExamSessionDsc, "")
        End Get
    End Property

    Public Overrides Property AcademicYear As Guid?
        Get
            ' Under an event parent the session's own academic year is used; otherwise the
            ' lookup's AcademicYear is used, falling back to ExamSession_AcademicYear when the
            ' lookup is Nothing. The setter discards assignments.
            If Me.ParentCollection.ParentViewModelIsEvent Then
                Return ExamSession_AcademicYear
            End If

            Return If(Me.LKExamSessionApplicantViewModel Is Nothing, ExamSession_AcademicYear, Me.LKExamSessionApplicantViewModel.AcademicYear)
        End Get
        Set(value As Guid?)
        End Set
    End Property

    Public Overrides ReadOnly Property StatusIcon As String
        Get
            ' The icon name is the same fixed value for every applicant.
            Return "TransferNone"
        End Get
    End Property

    Public ReadOnly Property PupilDisplayName As String
        Get
            ' The & operator treats Nothing as empty, so a missing name leaves a stray space, e.g.
            ' first name "Ann" with no last name gives "Ann ".
            Return PupilID_FirstName & " " & PupilID_LastName
        End Get
    End Property
    Public ReadOnly Property ExamDetails_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("ExamDetails_Header", "Exam Details")
        End Get
    End Property

    Public ReadOnly Property Finish_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Finished_Label", "Finished")
        End Get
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

    ''' <summary>
    ''' Every tab index, including 0, falls through with no action, so the returned task completes
    ''' at once.
    ''' </summary>
    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        Select Case NewTabIndex
            Case 0
            Case Else
        End Select
    End Function
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        ' Only "DiscountCodeAmt" gets a custom label, the discount code description; every other
        ' name returns False so the caller uses its default text.
        Select Case PropertyName
            Case "DiscountCodeAmt"
                FormattedValue = DiscountCodeID_DiscountCodeDsc
                Return True
            Case Else
                Return False
        End Select
    End Function
    Public Overrides Async Function EnsurePupilActivityItemLoadedAsync() As Task(Of ServerReplyContext)
        ' When ItemModel is already present a fresh ServerReplyContext is returned without loading
        ' anything.
        If Me.ItemModel IsNot Nothing Then
            Return New ServerReplyContext
        End If
        Dim ServerReply = Await EnsureItemLoadedAsync()
        If ServerReply.Success = False Then
            ' On failure the error is shown and the failed reply is still returned, so callers can
            ' check Success themselves.
            DisplayErrorMessage("LoadAsync Exam Session Applicant", ServerReply.ErrorContext)
        Else
            ' The parent's lookups load only after a successful item load, and
            ' AdditionalInformationXML_Formatted is then raised so bound views refresh that
            ' derived value.
            Await ParentCollection.LoadLookupsAsync
            RaisePropertyChanged("AdditionalInformationXML_Formatted")
        End If
        Return ServerReply
    End Function
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As CheckVisibilityEnum
        Select Case PropertyName
            Case "TeacherGivenPermission"
                ' When ExamSessionViewModel is Nothing, TeacherGivenPermission and
                ' PrerequisiteResult are hidden; each shows only when the session requests it.
                Return If(Me.ExamSessionViewModel IsNot Nothing AndAlso Me.ExamSessionViewModel.RequestTeacherPermission = True, CheckVisibilityEnum.Show, CheckVisibilityEnum.Hide)
            Case "PrerequisiteResult"
                Return If(Me.ExamSessionViewModel IsNot Nothing AndAlso Me.ExamSessionViewModel.RequestPrerequisite = True, CheckVisibilityEnum.Show, CheckVisibilityEnum.Hide)
            Case "AccompanistRequired"
                ' Shown only when the selected grade offers an accompanist; no selected grade
                ' hides it.
                Return If(Me.ExamSessionGrade_ExamSessionGradeLK IsNot Nothing AndAlso Me.ExamSessionGrade_ExamSessionGradeLK.OfferAccompanist = True, CheckVisibilityEnum.Show, CheckVisibilityEnum.Hide)
            Case "CertificateCost"
                Return If(Me.CertificateRequired, CheckVisibilityEnum.Show, CheckVisibilityEnum.Hide)
            Case Else
                ' All other names, including the VATCode ones, take the base class's decision.
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' The base handling runs first, then CheckCalculationRequired gets the same property name.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        CheckCalculationRequired(PropertyName)
    End Sub
    Protected Friend Overrides Async Function CalculateValuesAsync(AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of CalculationOutput))
        ' Returns an empty reply for any AcademicYearTerm, so no calculation is requested for this
        ' item type.
        Return New ServerObjectReplyContext(Of CalculationOutput)
    End Function
    Private Sub PupilViewModelPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' Forwards a change of the pupil's consent collection as a change of
        ' PupilConsentDetails_Visible; other property names are ignored.
        Select Case e.PropertyName
            Case "ContactConsentViewModelCollection"
                RaisePropertyChanged("PupilConsentDetails_Visible")
        End Select
    End Sub
    Public Async Function LoadExamSessionExamGradeLookupAsync() As Task
        ' An already loaded list ends the call at once, which is why only the first successful
        ' load fetches data.
        If ExamSessionGradeLK IsNot Nothing Then Return
        ' The filter embeds the ExamSession value in single quotes, e.g. ExamSession='<guid>'.
        Dim ServerReply = Await (New DataProxy.ExamSessionGradeProxy).ExamSessionGradeLookupAsync(String.Format("ExamSession='{0}'", Me.ExamSession))
        If ServerReply.Success = False Then
            ' The list stays Nothing after a failure, so a later call retries.
            DisplayErrorMessage("Error Loading ExamSessionGrade Lookup", ServerReply.ErrorContext.ToString)
            Return
        End If
        ' Assigning through the property raises ExamSessionGradeLK while the list is still empty;
        ' the items added next are not announced by List(Of T).
        ExamSessionGradeLK = New List(Of LKExamSessionGradeViewModel)
        For Each ResultModel In ServerReply.ModelList
            ExamSessionGradeLK.Add(New LKExamSessionGradeViewModel With {.LKExamSessionGradeModel = ResultModel})
        Next
        ' Raised again after filling so bindings see the complete list.
        RaisePropertyChanged("ExamSessionGradeLK")
    End Function
    Protected Friend Overrides ReadOnly Property LKServiceTypeViewModel As LKServiceTypeViewModel
        Get
            ' The service type lookup comes from the ServiceType_ServiceTypeLK property.
            Return ServiceType_ServiceTypeLK
        End Get
    End Property

    Protected Friend Overrides ReadOnly Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
        Get
            ' Always reports the exam session applicant category, whatever the data.
            Return ServiceTypeModel.ServiceTypeCategoryEnum.ExamSessionApplicantType
        End Get
    End Property
End Class
