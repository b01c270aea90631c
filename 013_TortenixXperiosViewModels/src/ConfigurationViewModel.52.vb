' Exposes the text, images and check-box state for the module-selection part of the configuration
' screen, plus the customer web-address and SMS fields and the pupil-consent subheading
' visibility. Most labels are read through XperiosLanguage.GetLanguageString with an English
' fallback. Each module check box is backed by its own field, and the thirteen module flags map to
' one bit each in the Modules integer. SetModules packs the check boxes into Modules whenever a
' setter changes one. GetModules unpacks Modules back into the fields and raises change
' notifications, so the two must keep the same bit-to-module table.
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

#Region " * Modules "

#Region " * Module Label "
    ''' <summary>
    ''' The lookup key comes from NameOf, so renaming this property also changes the key looked up
    ''' in the language table. If no entry matches, the English text in the second argument is
    ''' returned.
    ''' </summary>
    Public ReadOnly Property Module_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(Module_Label), "Module")
        End Get
    End Property
#End Region

#Region " * Required Label "

    Public ReadOnly Property Required_Label As String
        Get
            ' Selected modules show this text through ResolveRequiredLabel, so translating this
            ' key changes every module's Required text at once.
            Return XperiosLanguage.GetLanguageString(NameOf(Required_Label), "Required")
        End Get
    End Property
#End Region

#Region " * Access to (required module) in order to access this module "

    Public ReadOnly Property AccessToAbove_Label As String
        Get
            ' Uses the same NameOf-keyed lookup as the labels above, with the English wording as
            ' the fallback.
            Return XperiosLanguage.GetLanguageString(NameOf(AccessToAbove_Label), "access to any of the above")
        End Get
    End Property
#End Region
#Region " * Premium string "
    Public ReadOnly Property Premium_Label As String
        Get
            ' Returned as a literal rather than through GetLanguageString, so it reads the same in
            ' every language.
            Return "Premium"
        End Get
    End Property
#End Region

#Region " * Manage Modules label "
    Public ReadOnly Property ManageModules_Label As String
        Get
            ' The key is a fixed string that differs from the property name, so renaming this
            ' property does not change which language entry is read.
            Return XperiosLanguage.GetLanguageString("ManageModulesHeading_Label", "Select which modules you want to use in Xperios:")
        End Get
    End Property
#End Region

#Region " * Yes option for checkboxes"
    Public ReadOnly Property Yes_Label As String
        Get
            ' Yes_Label and No_Label use fixed keys matching their property names, but as literals
            ' rather than NameOf, so a rename would not carry over to the key.
            Return XperiosLanguage.GetLanguageString("Yes_Label", "Yes")
        End Get
    End Property
#End Region
#Region " * No option for checkboxes"
    Public ReadOnly Property No_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("No_Label", "No")
        End Get
    End Property
#End Region
#Region " * Framework Image Stream"
    Public ReadOnly Property FrameworkImageStream As IO.Stream
        Get
            ' The embedded resource name is the assembly's simple name followed by ".Xperios.png";
            ' for an assembly named App the name would be App.Xperios.png.
            ' GetManifestResourceStream returns Nothing when no resource has that name, and each
            ' read of the property asks for the stream again.
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".Xperios.png")
        End Get
    End Property

#End Region

#Region " * Ensemble Framework Label"
    Public ReadOnly Property EnsembleFramework_Label As String
        Get
            ' Only the word after the fixed "Xperios " prefix is translated; with the fallback
            ' text the result is "Xperios Framework".
            Return "Xperios " + XperiosLanguage.GetLanguageString("Framework_Label", "Framework")
        End Get
    End Property
#End Region

#Region " * Ensemble Framework REQUIRED Label"
    Public ReadOnly Property EnsembleFrameworkRequired_Label As String
        Get
            ' Built on EnsembleFramework_Label, so with both fallbacks the result is "Xperios
            ' Framework required to support any module".
            Return EnsembleFramework_Label + " " + XperiosLanguage.GetLanguageString("SupportModules_Label", "required to support any module")
        End Get
    End Property
#End Region

#Region " * Framework tooltip "
    Public ReadOnly Property Framework_ToolTip As String
        Get
            ' Reads the same language key as TuitionDsc_Label, so the tooltip and the Tuition
            ' description always show the same text.
            Return XperiosLanguage.GetLanguageString("TuitionDsc_ToolTip", "Manage Schedules, Teachers and Pupils")
        End Get
    End Property
#End Region


#Region " ** Tuition "

#Region " * Tuition Label "
    Public ReadOnly Property TuitionDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TuitionDsc_ToolTip", "Manage Schedules, Teachers and Pupils")
        End Get
    End Property
#End Region
#Region " * TuitionImageStream"
    Public ReadOnly Property TuitionImageStream As IO.Stream
        Get
            ' Same resource-name pattern as FrameworkImageStream, with ".Tuition.png" appended to
            ' the assembly name.
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".Tuition.png")
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Tuition is bit value 1 in Modules. Every module check box follows this setter shape: store
    ''' the value, notify, rebuild Modules, then mark the record modified.
    ''' </summary>
    Public Property TuitionIsSelected As Boolean
        Get
            Return m_TuitionIsSelected
        End Get
        Set(value As Boolean)
            ' The body runs only when ChangePropertyValue returns True. Assigning the value the
            ' field already holds therefore raises no notification, leaves Modules untouched and
            ' does not set Modified.
            If ChangePropertyValue(m_TuitionIsSelected, value, "") Then
                RaisePropertyChanged(NameOf(TuitionIsSelected))
                ' Called after the field is written, so SetModules reads the new value through the
                ' getter and packs it into Modules.
                SetModules()
                Modified = True
            End If
        End Set
    End Property

#Region " * Tuition Required Label "

    ''' <summary>
    ''' Returns the localized Required text while the box is ticked and an empty string otherwise.
    ''' GetModules raises a change for this name after loading from Modules.
    ''' </summary>
    Public ReadOnly Property TuitionRequired_Label As String
        Get
            Return ResolveRequiredLabel(TuitionIsSelected)
        End Get
    End Property
#End Region

#End Region

#Region " ** Group "

#Region " * Group Label "
    Public ReadOnly Property GroupDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(GroupDsc_Label), "Manage Ensembles, Bands and Choirs")
        End Get
    End Property
#End Region
#Region " * GroupImageStream"
    Public ReadOnly Property GroupImageStream As IO.Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".Group.png")
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Group is bit value 4 in Modules, even though it appears after Resource's bit 2 in
    ''' SetModules' table order.
    ''' </summary>
    Public Property GroupIsSelected As Boolean
        Get
            Return m_GroupIsSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_GroupIsSelected, value, "") Then
                RaisePropertyChanged(NameOf(GroupIsSelected))
                SetModules()
                Modified = True
            End If
        End Set
    End Property

#Region " * Group Required Label "

    Public ReadOnly Property GroupRequired_Label As String
        Get
            Return ResolveRequiredLabel(GroupIsSelected)
        End Get
    End Property
#End Region

#End Region

#Region " ** Resource "

#Region " * Resource label "
    Public ReadOnly Property ResourcesDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(ResourcesDsc_Label), "Manage Resources such as Instruments and Sheet Music")
        End Get
    End Property
#End Region
#Region " * ResourceImageStream"
    Public ReadOnly Property ResourceImageStream As IO.Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".Resource.png")
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Resource is bit value 2 in Modules.
    ''' </summary>
    Public Property ResourceIsSelected As Boolean
        Get
            Return m_ResourceIsSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ResourceIsSelected, value, "") Then
                RaisePropertyChanged(NameOf(ResourceIsSelected))
                SetModules()
                Modified = True
            End If
        End Set
    End Property

#Region " * Resource Required Label "

    Public ReadOnly Property ResourceRequired_Label As String
        Get
            Return ResolveRequiredLabel(ResourceIsSelected)
        End Get
    End Property
#End Region

#End Region

#Region " ** Exams "

#Region " * Exams Label "
    Public ReadOnly Property ExamsDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(ExamsDsc_Label), "Manage the Exam Process")
        End Get
    End Property
#End Region
#Region " * ExamsImageStream"
    Public ReadOnly Property ExamsImageStream As IO.Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".Exams.png")
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Exams is bit value 8 in Modules; for example, Tuition plus Exams packs to 1 Or 8 = 9.
    ''' </summary>
    Public Property ExamsIsSelected As Boolean
        Get
            Return m_ExamsIsSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ExamsIsSelected, value, "") Then
                RaisePropertyChanged(NameOf(ExamsIsSelected))
                SetModules()
                Modified = True
            End If
        End Set
    End Property

#Region " * Exams Required Label "

    Public ReadOnly Property ExamsRequired_Label As String
        Get
            Return ResolveRequiredLabel(ExamsIsSelected)
        End Get
    End Property
#End Region

#End Region

#Region " ** Audition "

#Region " * Audition Label "
    Public ReadOnly Property AuditionDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(AuditionDsc_Label), "Manage your Audition process")
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Audition is bit value 16 in Modules.
    ''' </summary>
    Public Property AuditionIsSelected As Boolean
        Get
            Return m_AuditionIsSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AuditionIsSelected, value, "") Then
                RaisePropertyChanged(NameOf(AuditionIsSelected))
                SetModules()
                Modified = True
            End If
        End Set
    End Property
#Region " * AuditionImageStream"
    Public ReadOnly Property AuditionImageStream As IO.Stream
        Get
            ' Unlike the other module descriptions, the Audition description has no image region
            ' of its own; this stream sits after the check box but follows the same naming
            ' pattern.
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".Audition.png")
        End Get
    End Property
#End Region
#Region " * Audition Required Label "

    Public ReadOnly Property AuditionRequired_Label As String
        Get
            Return ResolveRequiredLabel(AuditionIsSelected)
        End Get
    End Property
#End Region


#End Region

#Region " ** Events "

#Region " * Events Label "
    Public ReadOnly Property EventsDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(EventsDsc_Label), "Manage Events, Projects and Trips")
        End Get
    End Property

    Public ReadOnly Property EventsImageStream As IO.Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".Events.png")
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Events is bit value 32 in Modules.
    ''' </summary>
    Public Property EventsIsSelected As Boolean
        Get
            Return m_EventsIsSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_EventsIsSelected, value, "") Then
                ' The name is a string literal rather than NameOf. It must keep matching the
                ' property name, as must the "Events" entry in GetModules' name loop.
                RaisePropertyChanged("EventsIsSelected")
                SetModules()
                Modified = True
            End If
        End Set
    End Property

#Region " * Events Required Label "

    Public ReadOnly Property EventsRequired_Label As String
        Get
            Return ResolveRequiredLabel(EventsIsSelected)
        End Get
    End Property
#End Region

#End Region

#Region " ** Rapport "

#Region " * Rapport Label "
    Public ReadOnly Property RapportDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(RapportDsc_Label), "Manage Customer Service and Marketing")
        End Get
    End Property
#End Region
#Region " * RapportImageStream"
    Public ReadOnly Property RapportImageStream As IO.Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".Rapport.png")
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Rapport is bit value 64 in Modules.
    ''' </summary>
    Public Property RapportIsSelected As Boolean
        Get
            Return m_RapportIsSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_RapportIsSelected, value, "") Then
                RaisePropertyChanged(NameOf(RapportIsSelected))
                SetModules()
                Modified = True
            End If
        End Set
    End Property

#Region " * Rapport Required Label "

    Public ReadOnly Property RapportRequired_Label As String
        Get
            Return ResolveRequiredLabel(RapportIsSelected)
        End Get
    End Property
#End Region


#End Region

#Region " ** Vision "


#Region " * Vision Label "
    Public ReadOnly Property VisionDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(VisionDsc_Label), "Manage Teacher Observations")
        End Get
    End Property
#Region " * VisionAllocated"
#End Region
    ''' <summary>
    ''' A count held beside the Vision check box. It is not part of the Modules bit set, so its
    ''' setter skips SetModules and only notifies and marks the record modified.
    ''' </summary>
    Public Property VisionAllocated As Integer
        Get
            Return m_VisionAllocated
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_VisionAllocated, value, "") Then
                RaisePropertyChanged(NameOf(VisionAllocated))
                Modified = True
            End If
        End Set
    End Property
#End Region
#Region " * VisionImageStream"
    Public ReadOnly Property VisionImageStream As IO.Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".Vision.png")
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Vision is bit value 512 in Modules.
    ''' </summary>
    Public Property VisionIsSelected As Boolean
        Get
            Return m_VisionIsSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_VisionIsSelected, value, "") Then
                RaisePropertyChanged(NameOf(VisionIsSelected))
                SetModules()
                Modified = True
            End If
        End Set
    End Property

#Region " * Vision Required Label "

    Public ReadOnly Property VisionRequired_Label As String
        Get
            Return ResolveRequiredLabel(VisionIsSelected)
        End Get
    End Property
#End Region

#End Region

#Region " ** Appraise "

#Region " * Appraise Label "
    Public ReadOnly Property AppraiseDsc_Label As String
        Get
            ' Looked up by a fixed key string rather than NameOf, so the key must match the
            ' language table entry exactly as written here.
            Return XperiosLanguage.GetLanguageString("ApprasieDsc_Label", "Manage Pupil Reporting")
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Appraise is bit value 128 in Modules.
    ''' </summary>
    Public Property AppraiseIsSelected As Boolean
        Get
            Return m_AppraiseIsSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AppraiseIsSelected, value, "") Then
                RaisePropertyChanged(NameOf(AppraiseIsSelected))
                SetModules()
                Modified = True
            End If
        End Set
    End Property
#Region " * AppraiseImageStream"
    Public ReadOnly Property AppraiseImageStream As IO.Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".Appraise.png")
        End Get
    End Property
#End Region

#Region " * Appraise Required Label "

    Public ReadOnly Property AppraiseRequired_Label As String
        Get
            Return ResolveRequiredLabel(AppraiseIsSelected)
        End Get
    End Property
#End Region

#End Region

#Region " ** Studies "

#Region " * Studies Label "
    Public ReadOnly Property StudiesDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(StudiesDsc_Label), "Manage your Studies")
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Studies is bit value 256 in Modules.
    ''' </summary>
    Public Property StudiesIsSelected As Boolean
        Get
            Return m_StudiesIsSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_StudiesIsSelected, value, "") Then
                RaisePropertyChanged(NameOf(StudiesIsSelected))
                SetModules()
                Modified = True
            End If
        End Set
    End Property
#Region " * StudiesImageStream"
    Public ReadOnly Property StudiesImageStream As IO.Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".Studies.png")
        End Get
    End Property
#End Region

#Region " * Studies Required Label "

    Public ReadOnly Property StudiesRequired_Label As String
        Get
            Return ResolveRequiredLabel(StudiesIsSelected)
        End Get
    End Property
#End Region

#End Region

#Region " ** Consultations "

#Region " * Consultations Label "
    Public ReadOnly Property ConsultationsDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(ConsultationsDsc_Label), "Manage your Consultations")
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Consultations is bit value 1024 in Modules.
    ''' </summary>
    Public Property ConsultationsIsSelected As Boolean
        Get
            Return m_ConsultationsIsSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ConsultationsIsSelected, value, "") Then
                RaisePropertyChanged(NameOf(ConsultationsIsSelected))
                SetModules()
                Modified = True
            End If
        End Set
    End Property

#Region " * ConsultationsImageStream"
    Public ReadOnly Property ConsultationsImageStream As IO.Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".Consultations.png")
        End Get
    End Property
#End Region

#Region " * Consultations Required Label "

    Public ReadOnly Property ConsultationsRequired_Label As String
        Get
            Return ResolveRequiredLabel(ConsultationsIsSelected)
        End Get
    End Property
#End Region

#End Region

#Region " ** Time Manager "

#Region " * TimeManager Label "
    Public ReadOnly Property TimeManagerDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(TimeManagerDsc_Label), "Manage your Employee Time")
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Time Manager is bit value 4096, the highest bit that SetModules and GetModules handle.
    ''' </summary>
    Public Property TimeManagerIsSelected As Boolean
        Get
            Return m_TimeManagerIsSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_TimeManagerIsSelected, value, "") Then
                RaisePropertyChanged(NameOf(TimeManagerIsSelected))
                SetModules()
                Modified = True
            End If
        End Set
    End Property
#Region " * TimeManagerImageStream"
    Public ReadOnly Property TimeManagerImageStream As IO.Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".TimeManager.png")
        End Get
    End Property
#End Region

#Region " * Time Manager Required Label "

    Public ReadOnly Property TimeManagerRequired_Label As String
        Get
            Return ResolveRequiredLabel(TimeManagerIsSelected)
        End Get
    End Property
#End Region

#End Region

#Region " ** Room Hire "

#Region " * Room Hire Label "
    Public ReadOnly Property RoomHireDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(RoomHireDsc_Label), "Manage your Room Hire")
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Room Hire is bit value 2048 in Modules.
    ''' </summary>
    Public Property RoomHireIsSelected As Boolean
        Get
            Return m_RoomHireIsSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_RoomHireIsSelected, value, "") Then
                RaisePropertyChanged(NameOf(RoomHireIsSelected))
                SetModules()
                Modified = True
            End If
        End Set
    End Property
#Region " * RoomHireImageStream"
    Public ReadOnly Property RoomHireImageStream As IO.Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name + ".RoomHire.png")
        End Get
    End Property
#End Region

#Region " * Room Hire Required Label "

    Public ReadOnly Property RoomHireRequired_Label As String
        Get
            Return ResolveRequiredLabel(RoomHireIsSelected)
        End Get
    End Property
#End Region

#End Region

#Region " * Customer Prefix "

#Region " * Customer Prefix Label "
    Public ReadOnly Property CustomerPrefix_Label As String
        Get
            ' The key string is unrelated to the property name, so renaming this property leaves
            ' the lookup unchanged.
            Return XperiosLanguage.GetLanguageString("WebPrefix_Label", "Web Address Prefix")
        End Get
    End Property
#End Region

#Region " * Customer Prefix "
    ''' <summary>
    ''' Read-only pass-through to the customer record. When no CustomerViewModel is attached it
    ''' yields an empty string instead of failing.
    ''' </summary>
    Public ReadOnly Property CustomerPrefix As String
        Get
            If CustomerViewModel Is Nothing Then
                Return ""
            End If
            Return CustomerViewModel.CustomerPrefix
        End Get
    End Property
#End Region
#Region " * Customer Prefix (Visible) - hide when if selecting text boxes, hide when not needed"
    Public ReadOnly Property CustomerPrefix_Visible As Boolean
        Get
            ' Shown in any view mode other than Normal, and in Normal only when a prefix exists.
            ' For example, Normal with "" gives False, while Normal with "abc" gives True. In VB a
            ' Nothing string compares equal to "", so a Nothing prefix is also hidden in Normal
            ' mode.
            Return (Not ViewMode = enumRecordCardViewMode.Normal) OrElse (Not CustomerPrefix = "")
        End Get
    End Property
#End Region

#End Region

#Region " * Customer Suffix "

#Region " * Customer Suffix Label "
    Public ReadOnly Property CustomerSuffix_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("WebSuffix_Label", "Web Address Suffix")
        End Get
    End Property
#End Region

#Region " * Customer Suffix "

    Public ReadOnly Property CustomerSuffix As String
        Get
            If CustomerViewModel Is Nothing Then
                Return ""
            End If
            ' Same Nothing guard as CustomerPrefix, so the suffix visibility check below always
            ' compares a string.
            Return CustomerViewModel.CustomerSuffix
        End Get
    End Property
#End Region
#Region " * Customer Suffix (Visible) - hide when if selecting text boxes, hide when not needed"
    Public ReadOnly Property CustomerSuffix_Visible As Boolean
        Get
            ' Same rule as CustomerPrefix_Visible: the field is hidden only in Normal mode with an
            ' empty suffix.
            Return (Not ViewMode = enumRecordCardViewMode.Normal) OrElse (Not CustomerSuffix = "")
        End Get
    End Property
#End Region

#End Region

#Region " * Customer Text Number "

#Region " * Label "
    Public ReadOnly Property CustomerNoTxt_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SMSTextID_Label", "SMS Text ID")
        End Get
    End Property
#End Region
#Region " * Customer Text Number"
    Public ReadOnly Property CustomerNoTxt As String
        Get
            If CustomerViewModel Is Nothing Then
                Return ""
            End If
            ' Passes through the customer's SMS text ID, or "" when no customer view model is
            ' attached.
            Return CustomerViewModel.CustomerNoTxt
        End Get
    End Property
#End Region

#Region " * Customer Text Number (Visible) - hide when if selecting text boxes, hide when not needed"
    Public ReadOnly Property CustomerNoTxt_Visible As Boolean
        Get
            ' Hidden only when the view mode is Normal and the SMS text ID is empty or Nothing.
            Return (Not ViewMode = enumRecordCardViewMode.Normal) OrElse (Not CustomerNoTxt = "")
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " * Tab Headings "


    ''' <summary>
    ''' Each consent subheading's visibility mirrors the visibility of the matching consent label,
    ''' so an area heading appears only when its label does.
    ''' </summary>
    Public ReadOnly Property PupilConsent1Area_SubHeading_Visible As Boolean
        Get
            Return PupilConsent1Label_Visible
        End Get
    End Property

    Public ReadOnly Property PupilConsent2Area_SubHeading_Visible As Boolean
        Get
            Return PupilConsent2Label_Visible
        End Get
    End Property

    Public ReadOnly Property PupilConsent3Area_SubHeading_Visible As Boolean
        Get
            Return PupilConsent3Label_Visible
        End Get
    End Property

    Public ReadOnly Property PupilConsent4Area_SubHeading_Visible As Boolean
        Get
            Return PupilConsent4Label_Visible
        End Get
    End Property

    Public ReadOnly Property PupilConsent5Area_SubHeading_Visible As Boolean
        Get
            Return PupilConsent5Label_Visible
        End Get
    End Property

    Public ReadOnly Property PupilConsent6Area_SubHeading_Visible As Boolean
        Get
            Return PupilConsent6Label_Visible
        End Get
    End Property

#End Region

#Region " * Module selection "

    ''' <summary>
    ''' Builds the configuration's Modules bit set from the module check boxes (the bits that
    ''' Modules_Formatted names).
    ''' </summary>
    Private Sub SetModules()
        ' Starts from zero, so the result holds only the thirteen module bits. Any other bits
        ' previously stored in Modules are dropped when this runs.
        Dim NewModules As Integer = 0
        ' Each ticked box ORs in its own power of two; with Tuition, Group and Events ticked the
        ' result is 1 Or 4 Or 32 = 37.
        If TuitionIsSelected Then NewModules = NewModules Or 1
        If ResourceIsSelected Then NewModules = NewModules Or 2
        If GroupIsSelected Then NewModules = NewModules Or 4
        If ExamsIsSelected Then NewModules = NewModules Or 8
        If AuditionIsSelected Then NewModules = NewModules Or 16
        If EventsIsSelected Then NewModules = NewModules Or 32
        If RapportIsSelected Then NewModules = NewModules Or 64
        If AppraiseIsSelected Then NewModules = NewModules Or 128
        If StudiesIsSelected Then NewModules = NewModules Or 256
        If VisionIsSelected Then NewModules = NewModules Or 512
        If ConsultationsIsSelected Then NewModules = NewModules Or 1024
        If RoomHireIsSelected Then NewModules = NewModules Or 2048
        If TimeManagerIsSelected Then NewModules = NewModules Or 4096
        ' The whole value is replaced at once from the current check-box state, not patched one
        ' bit at a time.
        Modules = NewModules
    End Sub

    ''' <summary>
    ''' Sets the module check boxes from the configuration's Modules bit set, without marking
    ''' the record modified.
    ''' </summary>
    Private Sub GetModules()
        ' Writes the backing fields directly rather than the properties, because each setter would
        ' call SetModules and rebuild Modules from boxes not yet read. For example, with Modules =
        ' 37, 37 And 1 = 1 sets Tuition, 37 And 2 = 0 clears Resource, and 37 And 4 = 4 sets
        ' Group.
        m_TuitionIsSelected = (Modules And 1) <> 0
        m_ResourceIsSelected = (Modules And 2) <> 0
        m_GroupIsSelected = (Modules And 4) <> 0
        m_ExamsIsSelected = (Modules And 8) <> 0
        m_AuditionIsSelected = (Modules And 16) <> 0
        m_EventsIsSelected = (Modules And 32) <> 0
        m_RapportIsSelected = (Modules And 64) <> 0
        m_AppraiseIsSelected = (Modules And 128) <> 0
        m_StudiesIsSelected = (Modules And 256) <> 0
        m_VisionIsSelected = (Modules And 512) <> 0
        m_ConsultationsIsSelected = (Modules And 1024) <> 0
        m_RoomHireIsSelected = (Modules And 2048) <> 0
        m_TimeManagerIsSelected = (Modules And 4096) <> 0
        ' Builds the notification names by concatenation; for example "RoomHire" gives
        ' RoomHireIsSelected and RoomHireRequired_Label. These strings must match the property
        ' names exactly, because a rename is not caught here.
        For Each Name In {"Tuition", "Resource", "Group", "Exams", "Audition", "Events", "Rapport", "Appraise", "Studies", "Vision", "Consultations", "RoomHire", "TimeManager"}
            ' Needed because the fields were set directly, so no setter raised these
            ' notifications.
            RaisePropertyChanged(Name & "IsSelected")
            RaisePropertyChanged(Name & "Required_Label")
        Next
    End Sub

    ''' <summary>
    ''' A selected module shows the Required label beside it; an unselected one shows nothing.
    ''' </summary>
    Private Function ResolveRequiredLabel(IsSelected As Boolean) As String
        ' The Required text goes through the language lookup in Required_Label, so it is
        ' translated; unselected modules get an empty string rather than Nothing.
        Return If(IsSelected, Required_Label, "")
    End Function

#End Region

End Class
