Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            ' There is no Case Else. Any other result falls through and the getter returns False,
            ' the Boolean default. The same holds for every visibility property in this class.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    ' VisibleInViewMode counts as visible here in every view mode.
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    Return True
            End Select
        End Get
    End Property

    <VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
        Get
            ' In the designer no data is loaded, so a fixed value is returned. For a Boolean,
            ' Nothing means False.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Dim LK = AdditionalInformationForm_TortenixFormLK
                ' Without a linked form record the flag reads False.
                If LK Is Nothing Then Return Nothing
                Return LK.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Archive_Label() As String
        Get
            Dim label = ""
            ' False means no local label is configured, so the language string is used, with the
            ' English text as its fallback. Otherwise label is returned as the call left it.
            If UserGetLabelDsc("AdditionalInformationForm_Archive", label) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    ' Both branches return True, so VisibleInViewMode behaves like Visible for
                    ' this flag.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        ' The ID is passed as a function, so it is read when the loader calls it, not when this
        ' method is entered.
        Await LoadAttachedItem(m_PupilID_PupilLK, Function() PupilID)
    End Function

    ''' <summary>
    ''' Lookup record for the pupil named by PupilID. Every PupilID_* property below reads through
    ''' this getter, so any of those reads can start a load.
    ''' </summary>
    Public Property PupilID_PupilLK() As LKPupilViewModel
        Get
            ' With no pupil the cache is cleared, so every dependent property reads as Nothing, 0
            ' or False.
            If PupilID Is Nothing Then
                m_PupilID_PupilLK = Nothing
            Else
                ' A reload starts when nothing is cached or when the cached record belongs to a
                ' different pupil than PupilID now names. Each read made before a load finishes
                ' starts another load.
                If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID Then
                    ' The load runs in the background and is not awaited. The getter returns at
                    ' once with whatever is cached, which is Nothing on the first read. Callers
                    ' that need the record must await EnsurePupilID_PupilLKLoadedAsync instead.
                    Task.Run(Async Function()
                                 Await EnsurePupilID_PupilLKLoadedAsync()
                             End Function)
                End If
            End If
            Return m_PupilID_PupilLK
        End Get
        Set(ByVal value As LKPupilViewModel)
            ' Assigning Nothing only clears the cache. PupilID keeps its value and nothing is
            ' marked modified.
            m_PupilID_PupilLK = value
            If m_PupilID_PupilLK IsNot Nothing Then
                ' The Is Nothing test is needed because comparing an empty PupilID with <> does
                ' not give True. Without it, an empty ID would never be filled in from the record.
                If PupilID <> m_PupilID_PupilLK.ID OrElse PupilID Is Nothing Then
                    PupilID = m_PupilID_PupilLK.ID
                    ' While attached, the change is flagged on the parent collection rather than
                    ' on this item.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_DisplayName As String
        Get
            ' This is a designer placeholder. At run time the value is Nothing until the pupil
            ' record has loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then Return Nothing
                Return LK.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer shows 1 as a sample number.
                Return 1
            Else
                Dim LK = PupilID_PupilLK
                ' Nothing converts to 0 for an Integer, so a record that is missing or not yet
                ' loaded reads as pupil number 0.
                If LK Is Nothing Then Return Nothing
                Return LK.PupilNo
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("PupilID_PupilNo", label) = False Then
                Return XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    ' In any mode other than View the field always shows.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing an Integer with Nothing tests for 0. In view mode the field is
                        ' therefore hidden both before the record loads and for pupil number 0.
                        If PupilID_PupilNo = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then Return Nothing
                Return LK.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("PupilID_LastName", label) = False Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic a Nothing string equals "". This hides the field in view
                        ' mode both when the surname is blank and while the record has not loaded.
                        If PupilID_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DietaryNeeds Value)"
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then Return Nothing
                Return LK.DietaryNeeds
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("PupilID_DietaryNeeds", label) = False Then
                Return XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same rule as the surname: Nothing or blank hides the field in view mode.
                        If PupilID_DietaryNeeds = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MedicalNotes Value)"
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then Return Nothing
                Return LK.MedicalNotes
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("PupilID_MedicalNotes", label) = False Then
                Return XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing or blank hides the field in view mode, including before the
                        ' record loads.
                        If PupilID_MedicalNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MedicalInformationXML Value)"
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then Return Nothing
                Return LK.MedicalInformationXML
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim value = ""
            ' A local formatter, when configured, takes precedence over the built-in XML
            ' formatting.
            If UserGetFormattedValue("PupilID_MedicalInformationXML", value) = False Then
                ' Before the record loads, PupilID_MedicalInformationXML is Nothing.
                Return CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("PupilID_MedicalInformationXML", label) = False Then
                Return XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Tests the raw XML, not the formatted text. Nothing or blank hides the
                        ' field in view mode.
                        If PupilID_MedicalInformationXML = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(UPID Value)"
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then Return Nothing
                Return LK.UPID
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("PupilID_UPID", label) = False Then
                Return XperiosLanguage.GetLanguageString("UPID", "UPID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing or blank hides the field in view mode.
                        If PupilID_UPID = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property PupilID_SEN As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SEN Value)"
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then Return Nothing
                Return LK.SEN
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("PupilID_SEN", label) = False Then
                Return XperiosLanguage.GetLanguageString("SEN", "SEN")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing or blank hides the field in view mode.
                        If PupilID_SEN = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Dim LK = PupilID_PupilLK
                ' Nothing for a Boolean is False, so the flag reads False until the record loads.
                If LK Is Nothing Then Return Nothing
                Return LK.LookedAfterChild
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("PupilID_LookedAfterChild", label) = False Then
                Return XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Both branches return True. This Boolean flag is never hidden for being
                        ' empty.
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Dim LK = PupilID_PupilLK
                ' Reads False until the record loads.
                If LK Is Nothing Then Return Nothing
                Return LK.Adult
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("PupilID_Adult", label) = False Then
                Return XperiosLanguage.GetLanguageString("Adult", "Adult")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Both branches return True, so VisibleInViewMode behaves like Visible
                        ' here.
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisabilityNote Value)"
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then Return Nothing
                Return LK.DisabilityNote
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("PupilID_DisabilityNote", label) = False Then
                Return XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing or blank hides the field in view mode.
                        If PupilID_DisabilityNote = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Dim LK = PupilID_PupilLK
                ' Guid? is nullable, so Nothing stays Nothing here. An unset disability and an
                ' unloaded record look the same.
                If LK Is Nothing Then Return Nothing
                Return LK.Disability1
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("PupilID_Disability1", label) = False Then
                Return XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in view mode when no disability is set or the record has not
                        ' loaded.
                        If PupilID_Disability1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then Return Nothing
                Return LK.Disability2
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("PupilID_Disability2", label) = False Then
                Return XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in view mode when no disability is set or the record has not
                        ' loaded.
                        If PupilID_Disability2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then Return Nothing
                Return LK.Disability3
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Label() As String
        Get
            Dim label = ""
            If UserGetLabelDsc("PupilID_Disability3", label) = False Then
                Return XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in view mode when no disability is set or the record has not
                        ' loaded.
                        If PupilID_Disability3 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

End Class
