' Exposes fields of the applicant's linked contact, interest source and prospectus item as flat
' read-only properties for binding, each paired with a label and a visibility flag and, for some,
' formatted text. Value properties read through a lookup property that turns a nullable key into a
' lookup view model, taken from the parent record card, the parent collection's list or the
' object's own list, and kept in a private field. Label, visibility and formatting first ask the
' user hooks UserGetLabelDsc, UserCodeCheckVisibility and UserGetFormattedValue, and fall back to
' built-in text or rules only when a hook gives no answer. In design mode value properties return
' fixed placeholders and never touch a lookup.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Reads the mobile number from the record returned by ActivityPlan_ActivityPlanLK and returns
    ''' Nothing when that record is absent. The design-mode check comes first, so design mode never
    ''' evaluates the lookup.
    ''' </summary>
    <VSEditor("tblContact", "PupilMobile1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_PupilMobile1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
            Dim obj = ActivityPlan_ActivityPlanLK
            If obj Is Nothing Then Return Nothing
            Return obj.PupilMobile1
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_PupilMobile1_Label As String
        Get
            ' The hook fills lblDsc by reference and returns True when it supplies a label. Only
            ' on False is the text store asked, with the key "PupilMobile1" and "Pupil Mobile 1"
            ' as the default text.
            Dim lblDsc As String = ""
            If UserGetLabelDsc("ActivityPlan_PupilMobile1", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("PupilMobile1", "Pupil Mobile 1")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_PupilMobile1_Visible As Boolean
        Get
            ' An explicit True or False from the user hook wins. Only CheckVisible_Default applies
            ' the built-in rule, and any other enum value falls through to the final Return False.
            Select Case UserCodeCheckVisibility("ActivityPlan_PupilMobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        ' VB string equality treats Nothing as equal to "", so in display mode the
                        ' field is hidden both when the lookup is missing and when the number is
                        ' blank. In any other view mode it is shown.
                        If ActivityPlan_PupilMobile1 = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the mobile number: reads through ActivityPlan_ActivityPlanLK, returns
    ''' Nothing without a record, and returns a placeholder in design mode.
    ''' </summary>
    <VSEditor("tblContact", "PupilLandLine1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_PupilLandLine1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"
            Dim obj = ActivityPlan_ActivityPlanLK
            If obj Is Nothing Then Return Nothing
            Return obj.PupilLandLine1
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_PupilLandLine1_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("ActivityPlan_PupilLandLine1", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("PupilLandLine1", "Pupil Land Line 1")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_PupilLandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_PupilLandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        ' A Nothing or empty landline hides the field only in display mode,
                        ' because VB compares Nothing equal to "". Edit modes keep it visible so
                        ' it can be filled.
                        If ActivityPlan_PupilLandLine1 = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Resolves the nullable InterestSource key to its lookup view model. The getter has three
    ''' sources. When the parent collection's record card is exactly an InterestSourceViewModel,
    ''' that card's own lookup is returned. Otherwise a cached object is reused, or the parent
    ''' collection's list is scanned when there is a parent collection, else the object's own list.
    ''' The setter writes the chosen item's ID back to the key.
    ''' </summary>
    Public Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
        Get
            ' With no key value, the result is Nothing regardless of what the cache holds.
            If InterestSource.HasValue Then
                ' The comparison uses GetType Is, so it matches only the exact
                ' InterestSourceViewModel type and not subclasses. This branch bypasses and does
                ' not update the cache.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso GetType(InterestSourceViewModel) Is (ParentCollection.ParentRecordCardViewModel).GetType Then
                    Return (CType(ParentCollection.ParentRecordCardViewModel, InterestSourceViewModel)).LKInterestSourceViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.InterestSourceLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso InterestSourceLK Is Nothing Then
                    Return Nothing
                End If
                ' The list is rescanned only when the cache is empty or holds an item whose ID no
                ' longer equals the key. For example, after InterestSource changes from 3 to 5, a
                ' cached item with ID 3 triggers a new scan.
                If m_InterestSource_InterestSourceLK Is Nothing OrElse m_InterestSource_InterestSourceLK.ID <> InterestSource Then
                    If ParentCollection IsNot Nothing Then
                        ' The scan stops at the first item whose ID matches. If no item matches,
                        ' the cache field is left as it was.
                        For Each obj As LKInterestSourceViewModel In ParentCollection.InterestSourceLK
                            If obj.ID = InterestSource Then
                                m_InterestSource_InterestSourceLK = obj
                                Exit For
                            End If
                        Next
                    Else
                        ' Without a parent collection, the object's own InterestSourceLK list is
                        ' the source. The guard above has already ensured it is not Nothing.
                        For Each obj As LKInterestSourceViewModel In InterestSourceLK
                            If obj.ID = InterestSource Then
                                m_InterestSource_InterestSourceLK = obj
                                Exit For
                            End If
                        Next
                    End If
                End If
            Else
                Return Nothing
            End If
            ' Returns whatever the cache holds after the optional rescan.
            Return m_InterestSource_InterestSourceLK
        End Get
        Set(value As LKInterestSourceViewModel)
            ' The cache is set first, even to Nothing. Assigning Nothing leaves the key unchanged,
            ' so the next read rescans the list for the existing key.
            m_InterestSource_InterestSourceLK = value
            ' When InterestSource has no value, the <> comparison yields a null Boolean. The extra
            ' Is Nothing test makes the condition True in that case, so a first assignment still
            ' writes the ID. For example, key Nothing plus an item with ID 7 sets the key to 7.
            If m_InterestSource_InterestSourceLK IsNot Nothing AndAlso (InterestSource <> m_InterestSource_InterestSourceLK.ID OrElse InterestSource Is Nothing) Then
                InterestSource = m_InterestSource_InterestSourceLK.ID
                ' The change is flagged on the parent collection when attached, otherwise on this
                ' object. The flag is raised only when the key actually changed.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the resolved interest source. It is Nothing when no key or item resolves.
    ''' </summary>
    Public ReadOnly Property InterestSource_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim obj = InterestSource_InterestSourceLK
            If obj Is Nothing Then Return Nothing
            Return obj.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Description text of the resolved interest source, or Nothing when none resolves. Design mode
    ''' returns a placeholder.
    ''' </summary>
    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
    Public ReadOnly Property InterestSource_InterestSourceDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(InterestSourceDsc Value)"
            Dim obj = InterestSource_InterestSourceLK
            If obj Is Nothing Then Return Nothing
            Return obj.InterestSourceDsc
        End Get
    End Property

    Public ReadOnly Property InterestSource_InterestSourceDsc_Label As String
        Get
            Dim lblDsc As String = ""
            ' Uses the text store key "InterestSourceDsc" with "Interest Source" as the default
            ' when the hook gives no label.
            If UserGetLabelDsc("InterestSource_InterestSourceDsc", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("InterestSourceDsc", "Interest Source")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property InterestSource_InterestSourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        ' In display mode an empty or unresolved description hides the field,
                        ' since Nothing compares equal to "".
                        If InterestSource_InterestSourceDsc = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields cannot return Nothing meaningfully here, so a missing lookup and design mode
    ''' both yield False.
    ''' </summary>
    <VSEditor("tblInterestSource", "Archive")>
    Public ReadOnly Property InterestSource_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim obj = InterestSource_InterestSourceLK
            If obj Is Nothing Then Return False
            Return obj.Archive
        End Get
    End Property

    Public ReadOnly Property InterestSource_Archive_Label As String
        Get
            Dim lblDsc As String = ""
            ' The key "InterestSource_Archive" is looked up by the hook first. The shared text key
            ' "Archive" serves as the fallback.
            If UserGetLabelDsc("InterestSource_Archive", lblDsc) = False Then
                lblDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property InterestSource_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_Default
                    ' The display-mode block holds no test, so under CheckVisible_Default this
                    ' field is shown in every view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same resolution rules as InterestSource_InterestSourceLK, applied to the ProspectusItem key.
    ''' An exact ProspectusItemViewModel record card supplies its own lookup; otherwise the cache,
    ''' the parent collection's list or the object's own ProspectusItemLK list is used. Setting a
    ''' non-Nothing item writes its ID to ProspectusItem and flags the change on the collection or
    ''' on this object.
    ''' </summary>
    Public Property ProspectusItem_ProspectusItemLK As LKProspectusItemViewModel
        Get
            If ProspectusItem.HasValue Then
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso GetType(ProspectusItemViewModel) Is (ParentCollection.ParentRecordCardViewModel).GetType Then
                    Return (CType(ParentCollection.ParentRecordCardViewModel, ProspectusItemViewModel)).LKProspectusItemViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ProspectusItemLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso ProspectusItemLK Is Nothing Then
                    Return Nothing
                End If
                ' A rescan happens only when the cache is empty or its ID differs from the current
                ' ProspectusItem key. A failed scan keeps the previous cache value.
                If m_ProspectusItem_ProspectusItemLK Is Nothing OrElse m_ProspectusItem_ProspectusItemLK.ID <> ProspectusItem Then
                    If ParentCollection IsNot Nothing Then
                        For Each obj As LKProspectusItemViewModel In ParentCollection.ProspectusItemLK
                            If obj.ID = ProspectusItem Then
                                m_ProspectusItem_ProspectusItemLK = obj
                                Exit For
                            End If
                        Next
                    Else
                        For Each obj As LKProspectusItemViewModel In ProspectusItemLK
                            If obj.ID = ProspectusItem Then
                                m_ProspectusItem_ProspectusItemLK = obj
                                Exit For
                            End If
                        Next
                    End If
                End If
            Else
                Return Nothing
            End If
            Return m_ProspectusItem_ProspectusItemLK
        End Get
        Set(value As LKProspectusItemViewModel)
            m_ProspectusItem_ProspectusItemLK = value
            ' A null key makes the <> test null. OrElse with the Is Nothing check still lets the
            ' first assignment through.
            If m_ProspectusItem_ProspectusItemLK IsNot Nothing AndAlso (ProspectusItem <> m_ProspectusItem_ProspectusItemLK.ID OrElse ProspectusItem Is Nothing) Then
                ProspectusItem = m_ProspectusItem_ProspectusItemLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the resolved prospectus item, or Nothing when no item resolves.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim obj = ProspectusItem_ProspectusItemLK
            If obj Is Nothing Then Return Nothing
            Return obj.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Guid is a structure, so Return Nothing here converts to the default Guid value rather than a
    ''' null. A missing lookup therefore returns the same value as the design-mode placeholder.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Prospectus")>
    Public ReadOnly Property ProspectusItem_Prospectus As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim obj = ProspectusItem_ProspectusItemLK
            If obj Is Nothing Then Return Nothing
            Return obj.Prospectus
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Prospectus_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("ProspectusItem_Prospectus", lblDsc) = False Then
                ' The fallback label for this field is the text store key "Prospectus" with
                ' default "Prospectus".
                lblDsc = EnsembleViewModel.GetTextString("Prospectus", "Prospectus")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Prospectus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Prospectus")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_Default
                    ' Under CheckVisible_Default the view mode has no effect, so the field is
                    ' always shown unless the hook says otherwise.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte is a value type, so a missing lookup returns 0 through Return Nothing. Design mode
    ''' returns 1, which formats as "Start anytime".
    ''' </summary>
    <VSEditor("tblProspectusItem", "StartDateOption")>
    Public ReadOnly Property ProspectusItem_StartDateOption As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim obj = ProspectusItem_ProspectusItemLK
            If obj Is Nothing Then Return Nothing
            Return obj.StartDateOption
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_StartDateOption_Formatted As String
        Get
            Dim strOut As String = ""
            ' A True from the formatting hook returns its text unchanged and skips the built-in
            ' mapping.
            If UserGetFormattedValue("ProspectusItem_StartDateOption", strOut) = True Then Return strOut
            Dim value As Byte = ProspectusItem_StartDateOption
            ' Maps the stored option to fixed English text: 1, 2 and 4 have captions. Any other
            ' value, including 0 from a missing lookup or 3, falls through to an empty string.
            Select Case value
                Case 1
                    Return "Start anytime"
                Case 2
                    Return "Start Next Half Term"
                Case 4
                    Return "Start Next Term"
            End Select
            Return ""
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_StartDateOption_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("ProspectusItem_StartDateOption", lblDsc) = False Then
                ' Falls back to the key "StartDateOption" with default "Start Date Option".
                lblDsc = EnsembleViewModel.GetTextString("StartDateOption", "Start Date Option")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_Default
                    ' No display-mode test applies, so CheckVisible_Default always shows this
                    ' field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the item's HireAvailable flag, with False both in design mode and when no item
    ''' resolves.
    ''' </summary>
    <VSEditor("tblProspectusItem", "HireAvailable")>
    Public ReadOnly Property ProspectusItem_HireAvailable As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim obj = ProspectusItem_ProspectusItemLK
            If obj Is Nothing Then Return False
            Return obj.HireAvailable
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_HireAvailable_Formatted As String
        Get
            Dim strOut As String = ""
            ' Formatted text for this flag comes only from the hook. Without a hook answer the
            ' result is an empty string whatever the flag's value.
            If UserGetFormattedValue("ProspectusItem_HireAvailable", strOut) = True Then Return strOut
            Dim value As Boolean = ProspectusItem_HireAvailable
            Return ""
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_HireAvailable_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("ProspectusItem_HireAvailable", lblDsc) = False Then
                ' Uses key "HireAvailable" with default "Hire Available" when the hook supplies
                ' nothing.
                lblDsc = EnsembleViewModel.GetTextString("HireAvailable", "Hire Available")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_HireAvailable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_HireAvailable")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_Default
                    ' CheckVisible_Default shows this field in all view modes.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid, so Return Nothing stays a true null here. The display-mode visibility rule
    ''' depends on that.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AdditionalInformationForm")>
    Public ReadOnly Property ProspectusItem_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim obj = ProspectusItem_ProspectusItemLK
            If obj Is Nothing Then Return Nothing
            Return obj.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AdditionalInformationForm_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("ProspectusItem_AdditionalInformationForm", lblDsc) = False Then
                ' Falls back to key "AdditionalInformationForm" with default "Additional
                ' Information Form".
                lblDsc = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        ' In display mode the field is hidden when no form is set or no item
                        ' resolves. Both cases give Nothing.
                        If ProspectusItem_AdditionalInformationForm Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read from the resolved item. It is Nothing when no item resolves.
    ''' </summary>
    <VSEditor("tblProspectusItem", "InstrumentInformationForm")>
    Public ReadOnly Property ProspectusItem_InstrumentInformationForm As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim obj = ProspectusItem_ProspectusItemLK
            If obj Is Nothing Then Return Nothing
            Return obj.InstrumentInformationForm
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_InstrumentInformationForm_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("ProspectusItem_InstrumentInformationForm", lblDsc) = False Then
                ' Falls back to key "InstrumentInformationForm" with default "Instrument
                ' Information Form".
                lblDsc = EnsembleViewModel.GetTextString("InstrumentInformationForm", "Instrument Information Form")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_InstrumentInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_InstrumentInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        ' Hidden in display mode when the value is Nothing, whether from an unset
                        ' form or an unresolved item.
                        If ProspectusItem_InstrumentInformationForm Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the item's RequestCurrentLevel flag, with False in design mode and when no item
    ''' resolves.
    ''' </summary>
    <VSEditor("tblProspectusItem", "RequestCurrentLevel")>
    Public ReadOnly Property ProspectusItem_RequestCurrentLevel As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim obj = ProspectusItem_ProspectusItemLK
            If obj Is Nothing Then Return False
            Return obj.RequestCurrentLevel
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_RequestCurrentLevel_Formatted As String
        Get
            Dim strOut As String = ""
            ' As with HireAvailable, only the hook produces formatted text. Otherwise the result
            ' is an empty string.
            If UserGetFormattedValue("ProspectusItem_RequestCurrentLevel", strOut) = True Then Return strOut
            Dim value As Boolean = ProspectusItem_RequestCurrentLevel
            Return ""
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_RequestCurrentLevel_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("ProspectusItem_RequestCurrentLevel", lblDsc) = False Then
                ' Falls back to key "RequestCurrentLevel" with default "Request Current Level".
                lblDsc = EnsembleViewModel.GetTextString("RequestCurrentLevel", "Request Current Level")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_RequestCurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_RequestCurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_Default
                    ' CheckVisible_Default shows this field regardless of view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid of the item's teacher. Nothing means either no teacher is set or no item
    ''' resolved.
    ''' </summary>
    <VSEditor("tblProspectusItem", "TeacherID")>
    Public ReadOnly Property ProspectusItem_TeacherID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim obj = ProspectusItem_ProspectusItemLK
            If obj Is Nothing Then Return Nothing
            Return obj.TeacherID
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_TeacherID_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("ProspectusItem_TeacherID", lblDsc) = False Then
                ' Falls back to key "TeacherID" with default "Teacher ID".
                lblDsc = EnsembleViewModel.GetTextString("TeacherID", "Teacher ID")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        ' In display mode a Nothing teacher ID hides the field. Other modes show
                        ' it.
                        If ProspectusItem_TeacherID Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the item's Archive flag, with False in design mode and when no item resolves.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Archive")>
    Public ReadOnly Property ProspectusItem_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim obj = ProspectusItem_ProspectusItemLK
            If obj Is Nothing Then Return False
            Return obj.Archive
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Archive_Label As String
        Get
            Dim lblDsc As String = ""
            If UserGetLabelDsc("ProspectusItem_Archive", lblDsc) = False Then
                ' Shares the text store key "Archive" with InterestSource_Archive_Label. Only the
                ' hook key differs, so a hook can label the two fields separately.
                lblDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible_Default
                    ' No display-mode test applies, so under CheckVisible_Default this field is
                    ' always shown.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

End Class
