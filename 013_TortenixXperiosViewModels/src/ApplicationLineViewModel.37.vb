' Exposes, on an application line view model, read-only values taken from three related lookup
' records: the service type, the subject, and the tuition applicant the line was transferred from.
' Each value comes with a label and, mostly, a visibility flag for the UI. Value properties read
' through a lookup property (ServiceType_ServiceTypeLK, Subject_SubjectLK or
' TransferedFrom_TuitionApplicantLK). They return Nothing when no record is resolved, and a
' placeholder in design mode. Label properties ask UserGetLabelDsc first and fall back to
' XperiosLanguage. Visible properties ask UserCodeCheckVisibility first and fall back to a
' view-mode rule. The subject is resolved at once from a lookup list, while the transferred-from
' applicant is loaded in the background and cached.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel


#Region "Navigational Properties"

    ''' <summary>
    ''' NameOf gives the label hook the key "ServiceType_IncludeTimeInOfferEmails", so renaming the
    ''' property also changes the key that any user-code label is registered under.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Only a True result from UserGetLabelDsc keeps the text it put in LabelDsc. False
            ' means no custom label, and the text is then looked up in XperiosLanguage by the key
            ' "IncludeTimeInOfferEmails", passed along with the English wording.
            If UserGetLabelDsc(NameOf(ServiceType_IncludeTimeInOfferEmails), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' UserCodeCheckVisibility returns a three-way answer. Hide and Show force the result,
    ''' UseDefault lets the property apply its own rule, and any other value hides the field. For
    ''' this flag the default rule shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_IncludeTimeInOfferEmails))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Dim OldViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VSEditorAttribute tags the property with table tblServiceType and column AllowOrganisations.
    ''' The value is not stored on the line. It is read from the service type lookup, so it follows
    ''' whatever service type the line points at.
    ''' </summary>
    <VSEditorAttribute("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            ' In design mode no lookup is read, and a fixed value is returned so a designer can
            ' render the field without data.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' The If operator yields Boolean here, so Nothing converts to False. A line whose
                ' service type is not resolved reads as not allowing organisations rather than
                ' throwing.
                Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.AllowOrganisations)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same label rule as the other labels, under the key "ServiceType_AllowOrganisations"
    ''' for the hook and "AllowOrganisations" for the language lookup.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_AllowOrganisations), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_AllowOrganisations))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Dim OldViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read from column AllowIndividuals of the service type lookup. It is False both when the
    ''' lookup says so and when no service type is resolved, and callers cannot tell these two cases
    ''' apart.
    ''' </summary>
    <VSEditorAttribute("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.AllowIndividuals)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_AllowIndividuals), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_AllowIndividuals))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Dim OldViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Because the type is Guid?, a missing service type and a service type without a teacher
    ''' activity type both surface as Nothing. The visibility rule below relies on this.
    ''' </summary>
    <VSEditorAttribute("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.TeacherActivityType)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_TeacherActivityType), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_TeacherActivityType))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' In AutoSearch view mode the default rule hides empty fields. For example, a
                    ' line whose service type has no teacher activity type gets HasValue False and
                    ' the field is hidden. In any other mode the field is shown even when empty.
                    If Me.ViewMode = ViewModeEnum.AutoSearch Then
                        If ServiceType_TeacherActivityType.HasValue = False Then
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
    ''' The attribute carries MaxLength 4000 for the SignTandCsText column. This property only reads
    ''' the value, so the limit is information for the editor, not something enforced here.
    ''' </summary>
    <VSEditorAttribute("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(SignTandCsText Value)"
            Else
                Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.SignTandCsText)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_SignTandCsText), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_SignTandCsText))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = ViewModeEnum.AutoSearch Then
                        ' VB string equality treats Nothing as equal to "". So in AutoSearch the
                        ' field is hidden both when no service type is resolved and when its text
                        ' is empty.
                        If ServiceType_SignTandCsText = "" Then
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
    ''' Read from the service type lookup's Archive column. It is False when no service type is
    ''' resolved, by the same Nothing-to-Boolean conversion as above.
    ''' </summary>
    <VSEditorAttribute("tblServiceType", "Archive")>
    Public ReadOnly Property ServiceType_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.Archive)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Archive_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_Archive), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Default rule is visible in every view mode, just like the other Boolean flags in this
    ''' region.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_Archive))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Dim OldViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Resolves the line's Subject ID to a subject lookup item, caching the match in
    ''' m_Subject_SubjectLK. The branches are checked in order, and a line without a Subject value
    ''' always gets Nothing.
    ''' </summary>
    Public Property Subject_SubjectLK() As LKSubjectViewModel
        Get
            If Subject.HasValue = True Then
                ' When the owning collection's parent is exactly a SubjectViewModel (GetType Is,
                ' so subclasses do not match), that parent's LKSubjectViewModel is returned
                ' directly. This path neither compares IDs nor updates the cache.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(SubjectViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, SubjectViewModel).LKSubjectViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.SubjectLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso SubjectLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is reused only while its ID equals Subject. For example, if
                    ' Subject changes from A to B and the cached item has ID A, the cache is
                    ' cleared and the list searched for B. If B is absent the result is Nothing,
                    ' and the next read searches again.
                    If m_Subject_SubjectLK Is Nothing OrElse m_Subject_SubjectLK.ID <> Subject Then
                        m_Subject_SubjectLK = Nothing
                        If ParentCollection IsNot Nothing Then
                            ' A line inside a collection searches the collection's shared list,
                            ' and the first item with the matching ID wins.
                            For Each loopItem In ParentCollection.SubjectLK
                                If loopItem.ID = Subject Then
                                    m_Subject_SubjectLK = loopItem
                                    Exit For
                                End If
                            Next
                        Else
                            ' A line outside any collection searches its own SubjectLK list
                            ' instead.
                            For Each loopItem In SubjectLK
                                If loopItem.ID = Subject Then
                                    m_Subject_SubjectLK = loopItem
                                    Exit For
                                End If
                            Next
                        End If

                    End If
                    Return m_Subject_SubjectLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKSubjectViewModel)
            ' Assigning an item caches it at once. Assigning Nothing clears the cache but leaves
            ' Subject as it was.
            m_Subject_SubjectLK = value
            If m_Subject_SubjectLK IsNot Nothing Then
                ' When Subject has no value, Subject <> ID yields Nothing rather than True, so the
                ' HasValue test is what lets a first assignment copy the ID. Re-selecting the same
                ' ID changes nothing and does not mark the line modified.
                If Subject <> m_Subject_SubjectLK.ID OrElse Not Subject.HasValue Then
                    Subject = m_Subject_SubjectLK.ID
                    ' An attached line records the change on ParentCollection.Modified, while a
                    ' detached line sets its own Modified flag.
                    If Me.Attached = True Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set

    End Property

    ''' <summary>
    ''' Goes through the Subject_SubjectLK getter, so it shows the parent subject's name on the
    ''' SubjectViewModel path and Nothing when no subject resolves.
    ''' </summary>
    Public ReadOnly Property Subject_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                Return If(Subject_SubjectLK Is Nothing, Nothing, Subject_SubjectLK.DisplayName)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries MaxLength 30 for tblSubject.SubjectDsc, and the value is the resolved
    ''' subject's description.
    ''' </summary>
    <VSEditorAttribute("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(SubjectDsc Value)"
            Else
                Return If(Subject_SubjectLK Is Nothing, Nothing, Subject_SubjectLK.SubjectDsc)
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Subject_SubjectDsc), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subject_SubjectDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = ViewModeEnum.AutoSearch Then
                        ' Nothing equals "" in VB, so an unresolved subject and a blank
                        ' description both hide the field in AutoSearch.
                        If Subject_SubjectDsc = "" Then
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
    ''' Nothing when no subject resolves or when the subject has no resource group, and the
    ''' AutoSearch rule below treats both as empty.
    ''' </summary>
    <VSEditorAttribute("tblSubject", "ResourceGroup")>
    Public ReadOnly Property Subject_ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Subject_SubjectLK Is Nothing, Nothing, Subject_SubjectLK.ResourceGroup)
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_ResourceGroup_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Subject_ResourceGroup), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Subject_ResourceGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subject_ResourceGroup))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = ViewModeEnum.AutoSearch Then
                        If Subject_ResourceGroup.HasValue = False Then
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
    ''' False when no subject resolves, by the Nothing-to-Boolean conversion.
    ''' </summary>
    <VSEditorAttribute("tblSubject", "Archive")>
    Public ReadOnly Property Subject_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return If(Subject_SubjectLK Is Nothing, Nothing, Subject_SubjectLK.Archive)
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_Archive_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Subject_Archive), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Subject_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subject_Archive))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Dim OldViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The getter never searches a list. It compares the cached applicant's ID with TransferedFrom
    ''' and hands any mismatch to EnsureTransferedFrom_TuitionApplicantLKLoadedAsync.
    ''' </summary>
    Public Property TransferedFrom_TuitionApplicantLK() As LKTuitionApplicantViewModel
        Get
            If TransferedFrom.HasValue = True Then
                If m_TransferedFrom_TuitionApplicantLK Is Nothing OrElse m_TransferedFrom_TuitionApplicantLK.ID <> TransferedFrom Then
                    ' The load is not awaited. The getter starts it in the background and
                    ' returns the cached item at once, so the first read, or a read after
                    ' TransferedFrom changes, gives Nothing or the previous applicant until
                    ' the result reaches m_TransferedFrom_TuitionApplicantLK. Reads made
                    ' before then see the same mismatch and start the load again.
                    Task.Run(Function() EnsureTransferedFrom_TuitionApplicantLKLoadedAsync())
                End If
            Else
                ' Clearing the cache here makes the getter return Nothing straight away when the
                ' line has no transfer source, instead of an applicant left over from an earlier
                ' ID.
                m_TransferedFrom_TuitionApplicantLK = Nothing
            End If
            Return m_TransferedFrom_TuitionApplicantLK
        End Get
        Set(value As LKTuitionApplicantViewModel)
            ' Assigning an applicant caches it at once, so later reads return it without a
            ' background load for as long as its ID matches TransferedFrom.
            m_TransferedFrom_TuitionApplicantLK = value
            If m_TransferedFrom_TuitionApplicantLK IsNot Nothing Then
                ' The HasValue test covers a TransferedFrom with no value, where the <> comparison
                ' yields Nothing and would otherwise skip copying the ID.
                If TransferedFrom <> m_TransferedFrom_TuitionApplicantLK.ID OrElse Not TransferedFrom.HasValue Then
                    TransferedFrom = m_TransferedFrom_TuitionApplicantLK.ID
                    If Me.Attached = True Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' This and the TransferedFrom_ properties below all read through the getter. Until the
    ''' background load fills the cache, they give Nothing or values from the previously cached
    ''' applicant.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                Return If(TransferedFrom_TuitionApplicantLK Is Nothing, Nothing, TransferedFrom_TuitionApplicantLK.DisplayName)
            End If
        End Get
    End Property

    ''' <summary>
    ''' PupilID of the transferred-from applicant, typed Guid? so an unloaded applicant reads as
    ''' Nothing.
    ''' </summary>
    <VSEditorAttribute("tblTuitionApplicant", "PupilID")>
    Public ReadOnly Property TransferedFrom_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(TransferedFrom_TuitionApplicantLK Is Nothing, Nothing, TransferedFrom_TuitionApplicantLK.PupilID)
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilID_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_PupilID), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_PupilID))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = ViewModeEnum.AutoSearch Then
                        ' In AutoSearch the pupil field is hidden while HasValue is False. That
                        ' includes the period before the applicant has loaded.
                        If TransferedFrom_PupilID.HasValue = False Then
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
    ''' Booker of the transferred-from applicant. It follows the same loading and Nothing rules as
    ''' PupilID.
    ''' </summary>
    <VSEditorAttribute("tblTuitionApplicant", "Booker")>
    Public ReadOnly Property TransferedFrom_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(TransferedFrom_TuitionApplicantLK Is Nothing, Nothing, TransferedFrom_TuitionApplicantLK.Booker)
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Booker_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_Booker), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Booker_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_Booker))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = ViewModeEnum.AutoSearch Then
                        ' The AutoSearch rule here tests HasValue, so a booker not yet loaded
                        ' hides the field, just as an absent one does.
                        If TransferedFrom_Booker.HasValue = False Then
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
    ''' This one is typed Guid, not Guid?, so the Nothing branch converts to a Guid value. Callers
    ''' cannot use HasValue to tell that no applicant is resolved, and must check
    ''' TransferedFrom_TuitionApplicantLK instead.
    ''' </summary>
    <VSEditorAttribute("tblTuitionApplicant", "ServiceType")>
    Public ReadOnly Property TransferedFrom_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(TransferedFrom_TuitionApplicantLK Is Nothing, Nothing, TransferedFrom_TuitionApplicantLK.ServiceType)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label falls back to the language key "ServiceType" when the hook supplies none.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ServiceType_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_ServiceType), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return LabelDsc
        End Get
    End Property

#End Region

End Class
