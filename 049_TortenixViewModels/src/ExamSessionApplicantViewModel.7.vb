' Exposes, on an exam-session applicant record, read-only views of fields held by a pupil lookup
' object and an exam-session lookup, each usually paired with a Label and a Visible property for
' the UI. PupilID_PupilLK is the hub: its getter queues a background load whenever the cached
' lookup is missing or belongs to another ID, and every PupilID_* value reads through it, so until
' a load fills the cache those values come back as Nothing, 0 or False. Label properties try a
' user hook first and then a localized text lookup with an English default. Visible properties
' obey a user-code verdict, and only on Default apply view-mode rules that hide empty values in
' record view.
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.DataProxy.DP_Functions
Imports System.ComponentModel.DataAnnotations

Partial Public Class ExamSessionApplicantViewModel : Inherits PupilActivityViewModel

    ''' <summary>
    ''' Cached pupil lookup for the current PupilID. The getter never blocks: it returns whatever
    ''' m_PupilID_PupilLK holds at that moment, which may be Nothing or a lookup for an earlier ID,
    ''' and it leaves any refresh to the queued background call. The setter goes the other way,
    ''' copying the lookup's ID back into PupilID.
    ''' </summary>
    Public Property PupilID_PupilLK As LKPupilViewModel
        Get
            ' Comparing with Nothing tests against the default value of PupilID's type, so an
            ' unset ID queues no load and the getter simply returns the cached field.
            If PupilID <> Nothing Then
                ' OrElse short-circuits, so .ID is read only when a lookup is cached. Example:
                ' cache holds the lookup for pupil A while PupilID is now B, so the IDs differ and
                ' a load is queued.
                If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID Then
                    ' Runs on the thread pool and is not awaited, so this read still returns the
                    ' old cache. Every getter call that finds the mismatch queues another call,
                    ' until the cache matches PupilID.
                    Task.Run(Function() EnsurePupilID_PupilLKLoaded())
                End If
            End If
            ' Callers and bindings must cope with Nothing here, which is why the dependent
            ' properties below use ?. and If() coalescing.
            Return m_PupilID_PupilLK
        End Get
        Set(value As LKPupilViewModel)
            ' The field is stored before any check, so assigning Nothing clears the cache but
            ' leaves PupilID unchanged and flags nothing as modified.
            m_PupilID_PupilLK = value
            If m_PupilID_PupilLK IsNot Nothing Then
                ' Only a real change of pupil marks the record dirty. Example: PupilID is A and a
                ' lookup for A is assigned, so nothing is flagged; assign a lookup for B and
                ' PupilID becomes B and the modified flag is set.
                If PupilID <> m_PupilID_PupilLK.ID Then
                    PupilID = m_PupilID_PupilLK.ID
                    ' When the record is attached, the dirty flag goes on ParentCollection instead
                    ' of on this record.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

#Region "Property overrides (lookup properties)"

    ''' <summary>
    ''' Reads from the exam-session lookup, not the pupil one. A missing lookup yields False, so a
    ''' record whose session is not loaded reads as not archived.
    ''' </summary>
    <VSEditor("tblExamSession", "Archive")>
    Public ReadOnly Property ExamSession_Archive As Boolean
        Get
            ' In the designer the lookup is not consulted and a fixed sample value is shown.
            If Bootstrapper.isDesignMode Then Return False
            ' Same outcome as ?. with If(..., False): a missing lookup gives False instead of
            ' Nothing.
            Dim result = _
                If(ExamSession_ExamSessionLK Is Nothing, _
                   False, _
                   ExamSession_ExamSessionLK.Archive)
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption text for the Archive field. The text comes from one of two sources, and never from
    ''' both.
    ''' </summary>
    Public ReadOnly Property ExamSession_Archive_Label() As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc fills result through its argument and returns True when it supplied
            ' a label. Its text is kept only in that case.
            If Not UserGetLabelDsc("ExamSession_Archive", result) Then
                ' Fallback: the "Archive" text key, with "Archive" as the default when no
                ' translation is found.
                result = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Three-state rule: an explicit True or False from UserCodeCheckVisibility wins outright. On
    ''' Default both view-mode branches return True, so the field shows in every mode, even when the
    ''' archive flag is False.
    ''' </summary>
    Public ReadOnly Property ExamSession_Archive_Visible() As Boolean
        Get
            ' The string key names this property, so the user-code hook can target each field
            ' separately.
            Select Case UserCodeCheckVisibility("ExamSession_Archive")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    ' For Boolean fields such as this one there is no empty value to hide, so
                    ' record view gets no special case.
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Has no Label or Visible partner and no VSEditor attribute. In the designer it returns a
    ''' sample caption.
    ''' </summary>
    Public ReadOnly Property PupilID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' The ?. gives Nothing while the pupil lookup is unloaded, and also queues its load
            ' through the getter above.
            Dim result = PupilID_PupilLK?.DisplayName
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Integer projection of the pupil number. The record view hides it when the value is 0.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' The ?. yields Integer?; If(..., 0) turns a missing lookup into 0, so callers never
            ' see Nothing here.
            Dim result = If(PupilID_PupilLK?.PupilNo, 0)
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label key "PupilNo", default "Pupil No".
    ''' </summary>
    Public ReadOnly Property PupilID_PupilNo_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_PupilNo", result) Then
                result = EnsembleViewModel.GetTextString("PupilNo", "Pupil No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike Archive, this rule hides the value in record view when it is empty.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            ' Integer = Nothing compares with 0. Example: with the lookup still
                            ' loading, PupilID_PupilNo is 0 and the field is hidden in record
                            ' view. It reappears on a later read once the lookup has loaded. A
                            ' real pupil number of 0 is hidden too.
                            If Me.PupilID_PupilNo = Nothing Then Return False
                            Return True
                        ' Other view modes always show the field, even with the value 0.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The MaxLength of 30 is metadata for the editor only. The getter does not truncate.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            ' Nothing while the lookup is unloaded. No empty-string coalescing is applied.
            Dim result = PupilID_PupilLK?.LastName
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label key "LastName", default "Last Name".
    ''' </summary>
    Public ReadOnly Property PupilID_LastName_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_LastName", result) Then
                result = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            ' A VB string compared with = Nothing is True for both Nothing and "",
                            ' so a blank last name and an unloaded lookup are both hidden in
                            ' record view.
                            If Me.PupilID_LastName = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A free-text field. Its visibility rule below hides it in record view when it is empty.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            ' Placeholder text for the designer, so the layout shows a sample value.
            If Bootstrapper.isDesignMode Then Return "(DietaryNeeds Value)"
            Dim result = PupilID_PupilLK?.DietaryNeeds
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_DietaryNeeds", result) Then
                result = EnsembleViewModel.GetTextString("DietaryNeeds", "Dietary Needs")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same three-state rule as the last name, keyed "PupilID_DietaryNeeds".
    ''' </summary>
    Public ReadOnly Property PupilID_DietaryNeeds_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            ' Empty or missing dietary needs are hidden in record view only. Every
                            ' other view mode still shows the field.
                            If Me.PupilID_DietaryNeeds = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Another free-text field. The same pattern hides it when empty.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            If Bootstrapper.isDesignMode Then Return "(MedicalNotes Value)"
            Dim result = PupilID_PupilLK?.MedicalNotes
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalNotes", result) Then
                result = EnsembleViewModel.GetTextString("MedicalNotes", "Medical Notes")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in record view when the notes are Nothing or "".
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            If Me.PupilID_MedicalNotes = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The raw XML string. A display-ready version is available from the _Formatted property below.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            If Bootstrapper.isDesignMode Then Return "(MedicalInformationXML Value)"
            Dim result = PupilID_PupilLK?.MedicalInformationXML
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Display form of the XML. As with labels, a user hook may supply it; otherwise the raw value
    ''' is passed to CoreFunctions.FormatXMLContent.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim result As String = ""
            ' The result from UserGetFormattedValue is used only when the hook returns True.
            If Not UserGetFormattedValue("PupilID_MedicalInformationXML", result) Then
                ' Reads the raw property, which in turn reads the pupil lookup, so its input is
                ' Nothing until the lookup loads.
                result = CoreFunctions.FormatXMLContent(Me.PupilID_MedicalInformationXML)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalInformationXML", result) Then
                result = EnsembleViewModel.GetTextString("MedicalInformationXML", "Medical Information XML")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided on the raw XML, not on the formatted text.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            ' Hides the field in record view when the raw XML is Nothing or "".
                            If Me.PupilID_MedicalInformationXML = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 50 is editor metadata. The getter returns the lookup's string unchanged.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            If Bootstrapper.isDesignMode Then Return "(UPID Value)"
            Dim result = PupilID_PupilLK?.UPID
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_UPID", result) Then
                result = EnsembleViewModel.GetTextString("UPID", "UPID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Key "PupilID_UPID". The label falls back to "UPID" for both the text key and its default.
    ''' </summary>
    Public ReadOnly Property PupilID_UPID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            ' A blank or unloaded UPID is hidden in record view.
                            If Me.PupilID_UPID = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag. A missing lookup reads as False, which cannot be told apart from a real False.
    ''' </summary>
    <VSEditor("tblPupil", "FreeSchoolMeals")>
    Public ReadOnly Property PupilID_FreeSchoolMeals As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' The ?. gives Boolean?; coalescing to False keeps the property non-nullable.
            Dim result = If(PupilID_PupilLK?.FreeSchoolMeals, False)
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_FreeSchoolMeals_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_FreeSchoolMeals", result) Then
                result = EnsembleViewModel.GetTextString("FreeSchoolMeals", "Free School Meals")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' As with the other Boolean flags, it is visible in every mode on Default, because False is a
    ''' real value rather than an empty one.
    ''' </summary>
    Public ReadOnly Property PupilID_FreeSchoolMeals_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FreeSchoolMeals")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            ' No emptiness test: the checkbox shows in record view even while the
                            ' lookup is unloaded.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Short string code (MaxLength 4 for the editor). In record view it is hidden when blank.
    ''' </summary>
    <VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property PupilID_SEN As String
        Get
            ' Design-mode sample text. It is longer than the MaxLength of 4, which the getter
            ' never enforces.
            If Bootstrapper.isDesignMode Then Return "(SEN Value)"
            Dim result = PupilID_PupilLK?.SEN
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_SEN", result) Then
                result = EnsembleViewModel.GetTextString("SEN", "SEN")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Visible() As Boolean
        Get
            ' Key "PupilID_SEN". An explicit verdict from the hook overrides the record-view empty
            ' check.
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            ' String comparison with Nothing, so "" hides the field just as
                            ' Nothing does.
                            If Me.PupilID_SEN = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag that reads as False until the pupil lookup loads.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' Coalesces the nullable result of ?. to False.
            Dim result = If(PupilID_PupilLK?.LookedAfterChild, False)
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_LookedAfterChild", result) Then
                result = EnsembleViewModel.GetTextString("LookedAfterChild", "Looked After Child")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default shows the field in every view mode.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag. Like the others, it is False while unloaded.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' If(..., False) turns a missing lookup into False.
            Dim result = If(PupilID_PupilLK?.Adult, False)
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Adult", result) Then
                result = EnsembleViewModel.GetTextString("Adult", "Adult")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' No record-view emptiness rule applies to Boolean fields.
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Long free-text note, hidden in record view when empty.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisabilityNote Value)"
            Dim result = PupilID_PupilLK?.DisabilityNote
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_DisabilityNote", result) Then
                result = EnsembleViewModel.GetTextString("DisabilityNote", "Disability Note")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same string rule: Nothing and "" both hide it in record view.
    ''' </summary>
    Public ReadOnly Property PupilID_DisabilityNote_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            If Me.PupilID_DisabilityNote = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid reference. Nothing means either that no value is set or that the pupil lookup
    ''' is unloaded.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            ' In design mode a fixed parsed Guid is returned, so the HasValue test in the Visible
            ' property keeps the field shown.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Already Guid?, so no coalescing is needed and Nothing passes straight through.
            Dim result = PupilID_PupilLK?.Disability1
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability1", result) Then
                result = EnsembleViewModel.GetTextString("Disability1", "Disability 1")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Visible() As Boolean
        Get
            ' Nullable types use Is Nothing rather than = Nothing, which tests HasValue.
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            ' Example: the lookup is loaded but its Disability1 has no value, so
                            ' this returns False and the field is hidden in record view.
                            If Me.PupilID_Disability1 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second nullable Guid slot. It follows the same rules as Disability1.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim result = PupilID_PupilLK?.Disability2
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability2", result) Then
                result = EnsembleViewModel.GetTextString("Disability2", "Disability 2")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Key "PupilID_Disability2". The hook verdict overrides the HasValue check.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            ' Hidden in record view when the slot holds no Guid.
                            If Me.PupilID_Disability2 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Third slot: it is Nothing when unset or unloaded.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim result = PupilID_PupilLK?.Disability3
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability3", result) Then
                result = EnsembleViewModel.GetTextString("Disability3", "Disability 3")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Key "PupilID_Disability3".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability3_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            ' A slot with no value is hidden only in record view.
                            If Me.PupilID_Disability3 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Fourth slot. In design mode it returns the same fixed Guid as the others.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim result = PupilID_PupilLK?.Disability4
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability4", result) Then
                result = EnsembleViewModel.GetTextString("Disability4", "Disability 4")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Key "PupilID_Disability4".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            ' HasValue test. In other modes the field shows even when empty.
                            If Me.PupilID_Disability4 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Fifth slot.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim result = PupilID_PupilLK?.Disability5
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability5", result) Then
                result = EnsembleViewModel.GetTextString("Disability5", "Disability 5")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Key "PupilID_Disability5".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            ' Hidden in record view when the slot has no value.
                            If Me.PupilID_Disability5 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Sixth slot.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim result = PupilID_PupilLK?.Disability6
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability6", result) Then
                result = EnsembleViewModel.GetTextString("Disability6", "Disability 6")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Key "PupilID_Disability6".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            ' Is Nothing on Guid? is True both when the lookup is missing and when
                            ' the slot is unset.
                            If Me.PupilID_Disability6 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Seventh slot.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim result = PupilID_PupilLK?.Disability7
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability7", result) Then
                result = EnsembleViewModel.GetTextString("Disability7", "Disability 7")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Key "PupilID_Disability7".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            ' Hidden in record view when there is no value.
                            If Me.PupilID_Disability7 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Eighth slot. It reads through the same lazily loaded pupil lookup.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim result = PupilID_PupilLK?.Disability8
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label key "Disability8", default "Disability 8".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability8", result) Then
                result = EnsembleViewModel.GetTextString("Disability8", "Disability 8")
            End If
            Return result
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Visibility for the exam session's image-exists field. It uses only the hook verdict and the
    ''' view mode, with no value check.
    ''' </summary>
    Public ReadOnly Property ExamSession_ImageExists_Visible() As Boolean
        Get
            ' Key "ExamSession_ImageExists". An explicit True or False from user code decides the
            ' result.
            Select Case UserCodeCheckVisibility("ExamSession_ImageExists")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.RecordView
                            Return True
                        ' On Default the field is shown in every view mode.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
End Class
