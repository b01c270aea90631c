Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' This part of TuitionApplicantViewModel exposes read-only details of the course offering
    ''' the applicant chose. Each detail has a value, a _Label caption and a _Visible flag. The
    ''' ProspectusItem_ values are all read through ProspectusItem_ProspectusItemLK.
    ''' </summary>
    <VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property HireInformationForm_Archive As Boolean
        Get
            ' Design mode returns False before any lookup, so the designer never resolves the
            ' form.
            If Bootstrapper.IsDesignMode Then Return False
            Dim oProspectusItem As LKTortenixFormViewModel = HireInformationForm_TortenixFormLK
            ' An unresolved form lookup reads as not archived.
            If oProspectusItem Is Nothing Then Return False
            Return oProspectusItem.Archive
        End Get
    End Property
    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property HireInformationForm_Archive_Label As String
        Get
            Dim strUserLabel = ""
            ' A user-defined label replaces the default caption. Otherwise the language string
            ' for the bare column name is used, with the given text as its fallback. The user
            ' key carries the full property name, while the language key does not.
            If UserGetLabelDsc("HireInformationForm_Archive", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property HireInformationForm_Archive_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' A user setting, when defined, wins in every view mode. An Undefined setting
            ' falls back to visible in Add, Edit and View alike, so this field shows unless a
            ' user hides it.
            Select Case UserCodeCheckVisibility("HireInformationForm_Archive")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add, ViewModeEnum.Edit

                        Case ViewModeEnum.View

                    End Select
                    bUserVisible = True
            End Select
            Return bUserVisible

        End Get
    End Property

    ''' <summary>
    ''' Resolves the lookup entry for the ProspectusItem ID. The setter also updates that ID and
    ''' flags the change.
    ''' </summary>
    Public Property ProspectusItem_ProspectusItemLK As LKProspectusItemViewModel
        Get
            ' A Nothing ProspectusItem means no offering is chosen. No lookup is attempted, so
            ' every ProspectusItem_ detail reads as empty.
            If ProspectusItem Is Nothing Then Return Nothing
            ' When the owning collection belongs to a ProspectusItemViewModel, that parent's
            ' own lookup is returned directly. There is no search by ID and no caching on this
            ' path. The type test is exact, so a subclass of ProspectusItemViewModel falls
            ' through to the search below.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ProspectusItemViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, ProspectusItemViewModel).LKProspectusItemViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ProspectusItemLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso ProspectusItemLK Is Nothing Then
                Return Nothing
            End If
            ' The cached entry is reused while its ID still equals ProspectusItem. The list is
            ' scanned again only when the cache is empty or ProspectusItem now holds a
            ' different ID. Every detail property calls this getter, so the cache stops
            ' repeated binding reads from rescanning the list.
            If m_ProspectusItem_ProspectusItemLK Is Nothing OrElse m_ProspectusItem_ProspectusItemLK.ID <> ProspectusItem Then
                If ParentCollection IsNot Nothing Then

                    ' Linear search that stops at the first matching ID. If the list holds
                    ' duplicate IDs, the earliest entry wins.
                    For Each item In ParentCollection.ProspectusItemLK
                        If item.ID = ProspectusItem Then
                            m_ProspectusItem_ProspectusItemLK = item
                            Exit For
                        End If
                    Next
                Else
                    ' Same first-match search as above, run over the instance's own lookup
                    ' list.
                    For Each item In ProspectusItemLK
                        If item.ID = ProspectusItem Then
                            m_ProspectusItem_ProspectusItemLK = item
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_ProspectusItem_ProspectusItemLK
        End Get
        Set(value As LKProspectusItemViewModel)
            ' The cache is set before ProspectusItem is changed. A getter that runs during the
            ' change then finds a cached entry whose ID already matches, and does not rescan.
            m_ProspectusItem_ProspectusItemLK = value
            ' Assigning Nothing only clears the cache. ProspectusItem keeps its current ID and
            ' nothing is marked modified.
            If m_ProspectusItem_ProspectusItemLK IsNot Nothing Then
                ' Modified is raised only when the ID really changes. Re-assigning the entry
                ' that is already chosen leaves the dirty state alone.
                If ProspectusItem Is Nothing OrElse ProspectusItem <> m_ProspectusItem_ProspectusItemLK.ID Then
                    ProspectusItem = m_ProspectusItem_ProspectusItemLK.ID
                    ' An attached instance reports the change through its parent collection's
                    ' Modified flag instead of its own.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ProspectusItem_DisplayName As String
        Get
            ' Design mode returns a fixed caption and never touches the lookup.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim oVM = ProspectusItem_ProspectusItemLK
            ' When no offering is chosen or resolvable, the result is Nothing rather than an
            ' empty string.
            If oVM Is Nothing Then Return Nothing
            Return oVM.DisplayName
        End Get
    End Property

    <VSEditor("tblProspectusItem", "Prospectus")>
    Public ReadOnly Property ProspectusItem_Prospectus As Guid?
        Get
            ' Design mode returns a value, so HasValue is True there and the Add-mode
            ' visibility rule shows the field in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oVM = ProspectusItem_ProspectusItemLK
            ' When no offering resolves, the result has no value. The Add-mode rule in
            ' ProspectusItem_Prospectus_Visible relies on this to hide the field.
            If oVM Is Nothing Then Return Nothing
            Return oVM.Prospectus
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Prospectus_Label As String
        Get
            Dim strUserLabel = ""
            If UserGetLabelDsc("ProspectusItem_Prospectus", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("Prospectus", "Prospectus")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property ProspectusItem_Prospectus_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' A user setting, when defined, overrides the rule below in every view mode.
            Select Case UserCodeCheckVisibility("ProspectusItem_Prospectus")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' With no user setting, an Add screen hides the field while the
                            ' chosen offering supplies no Prospectus, and also while no
                            ' offering is chosen yet. Edit and View always show it.
                            If Not ProspectusItem_Prospectus.HasValue() Then
                                bUserVisible = False
                            Else
                                bUserVisible = True
                            End If
                        Case Else
                            bUserVisible = True
                    End Select
            End Select
            Return bUserVisible

        End Get
    End Property

    <VSEditor("tblProspectusItem", "VenueID")>
    Public ReadOnly Property ProspectusItem_VenueID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oVM = ProspectusItem_ProspectusItemLK
            If oVM Is Nothing Then Return Nothing
            Return oVM.VenueID
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property ProspectusItem_VenueID_Label As String
        Get
            Dim strUserLabel = ""
            If UserGetLabelDsc("ProspectusItem_VenueID", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property ProspectusItem_VenueID_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' A user setting, when defined, overrides the Add-mode rule in every view mode.
            Select Case UserCodeCheckVisibility("ProspectusItem_VenueID")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' On Add, the field stays hidden until the chosen offering
                            ' supplies a venue. Other modes always show it.
                            If Not ProspectusItem_VenueID.HasValue() Then
                                bUserVisible = False
                            Else
                                bUserVisible = True
                            End If
                        Case Else
                            bUserVisible = True
                    End Select
            End Select
            Return bUserVisible

        End Get
    End Property

    <VSEditor("tblProspectusItem", "HireAvailable")>
    Public ReadOnly Property ProspectusItem_HireAvailable As Boolean
        Get
            ' For a Boolean, Nothing converts to False. Design mode, no offering chosen and an
            ' offering without hire therefore all read the same.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim oVM = ProspectusItem_ProspectusItemLK
            ' An unresolved offering reads as hire not available.
            If oVM Is Nothing Then Return Nothing
            Return oVM.HireAvailable
        End Get
    End Property
    ''' <summary>
    ''' Retrieve the formatted value of the property defined by the user in Xperios. Returns an empty string if no formatting is defined
    ''' </summary>
    Public ReadOnly Property ProspectusItem_HireAvailable_Formatted As String
        Get
            Dim strFormatted = ""
            ' With no user-defined format, the result is an empty string, never a text form of
            ' the Boolean. The view must render the raw value itself.
            If UserGetFormattedValue("ProspectusItem_HireAvailable", strFormatted) = False Then
                Dim b As Boolean = ProspectusItem_HireAvailable
                strFormatted = ""
            End If
            Return strFormatted
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property ProspectusItem_HireAvailable_Label As String
        Get
            Dim strUserLabel = ""
            If UserGetLabelDsc("ProspectusItem_HireAvailable", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property ProspectusItem_HireAvailable_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' An Undefined user setting falls back to visible in every view mode.
            Select Case UserCodeCheckVisibility("ProspectusItem_HireAvailable")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add, ViewModeEnum.Edit

                        Case ViewModeEnum.View

                    End Select
                    bUserVisible = True
            End Select
            Return bUserVisible

        End Get
    End Property

    <VSEditor("tblProspectusItem", "AdditionalInformationForm")>
    Public ReadOnly Property ProspectusItem_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oVM = ProspectusItem_ProspectusItemLK
            If oVM Is Nothing Then Return Nothing
            Return oVM.AdditionalInformationForm
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property ProspectusItem_AdditionalInformationForm_Label As String
        Get
            Dim strUserLabel = ""
            If UserGetLabelDsc("ProspectusItem_AdditionalInformationForm", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property ProspectusItem_AdditionalInformationForm_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' A user setting, when defined, overrides the Add-mode rule in every view mode.
            Select Case UserCodeCheckVisibility("ProspectusItem_AdditionalInformationForm")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' On Add, the field stays hidden until the chosen offering names
                            ' an additional information form. Other modes always show it.
                            If Not ProspectusItem_AdditionalInformationForm.HasValue() Then
                                bUserVisible = False
                            Else
                                bUserVisible = True
                            End If
                        Case Else
                            bUserVisible = True
                    End Select
            End Select
            Return bUserVisible

        End Get
    End Property

    <VSEditor("tblProspectusItem", "HireInformationForm")>
    Public ReadOnly Property ProspectusItem_HireInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oVM = ProspectusItem_ProspectusItemLK
            If oVM Is Nothing Then Return Nothing
            Return oVM.HireInformationForm
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property ProspectusItem_HireInformationForm_Label As String
        Get
            Dim strUserLabel = ""
            If UserGetLabelDsc("ProspectusItem_HireInformationForm", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("HireInformationForm", "Hire Information Form")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property ProspectusItem_HireInformationForm_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' A user setting, when defined, overrides the Add-mode rule in every view mode.
            Select Case UserCodeCheckVisibility("ProspectusItem_HireInformationForm")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' On Add, the field stays hidden until the chosen offering names a
                            ' hire information form. Other modes always show it.
                            If Not ProspectusItem_HireInformationForm.HasValue() Then
                                bUserVisible = False
                            Else
                                bUserVisible = True
                            End If
                        Case Else
                            bUserVisible = True
                    End Select
            End Select
            Return bUserVisible

        End Get
    End Property

    <VSEditor("tblProspectusItem", "RequestCurrentLevel")>
    Public ReadOnly Property ProspectusItem_RequestCurrentLevel As Boolean
        Get
            ' As with HireAvailable, Nothing converts to False, so an unresolved offering
            ' reads as not requesting a current level.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim oVM = ProspectusItem_ProspectusItemLK
            If oVM Is Nothing Then Return Nothing
            Return oVM.RequestCurrentLevel
        End Get
    End Property
    ''' <summary>
    ''' Retrieve the formatted value of the property defined by the user in Xperios. Returns an empty string if no formatting is defined
    ''' </summary>
    Public ReadOnly Property ProspectusItem_RequestCurrentLevel_Formatted As String
        Get
            Dim strFormatted = ""
            ' With no user-defined format, the result is an empty string rather than a
            ' rendering of the Boolean.
            If UserGetFormattedValue("ProspectusItem_RequestCurrentLevel", strFormatted) = False Then
                Dim b As Boolean = ProspectusItem_RequestCurrentLevel
                strFormatted = ""
            End If
            Return strFormatted
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property ProspectusItem_RequestCurrentLevel_Label As String
        Get
            Dim strUserLabel = ""
            If UserGetLabelDsc("ProspectusItem_RequestCurrentLevel", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("RequestCurrentLevel", "Request Current Level")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property ProspectusItem_RequestCurrentLevel_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' An Undefined user setting falls back to visible in every view mode.
            Select Case UserCodeCheckVisibility("ProspectusItem_RequestCurrentLevel")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add, ViewModeEnum.Edit

                        Case ViewModeEnum.View

                    End Select
                    bUserVisible = True
            End Select
            Return bUserVisible

        End Get
    End Property

    <VSEditor("tblProspectusItem", "TeacherID")>
    Public ReadOnly Property ProspectusItem_TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oVM = ProspectusItem_ProspectusItemLK
            If oVM Is Nothing Then Return Nothing
            Return oVM.TeacherID
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property ProspectusItem_TeacherID_Label As String
        Get
            Dim strUserLabel = ""
            If UserGetLabelDsc("ProspectusItem_TeacherID", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property ProspectusItem_TeacherID_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' A user setting, when defined, overrides the Add-mode rule in every view mode.
            Select Case UserCodeCheckVisibility("ProspectusItem_TeacherID")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' On Add, the field stays hidden until the chosen offering
                            ' supplies a teacher. Other modes always show it.
                            If Not ProspectusItem_TeacherID.HasValue() Then
                                bUserVisible = False
                            Else
                                bUserVisible = True
                            End If
                        Case Else
                            bUserVisible = True
                    End Select
            End Select
            Return bUserVisible

        End Get
    End Property

    <VSEditor("tblProspectusItem", "ServiceType")>
    Public ReadOnly Property ProspectusItem_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oVM = ProspectusItem_ProspectusItemLK
            ' ServiceType is a non-nullable Guid, so Nothing yields the type's default value
            ' rather than a null. Callers cannot use HasValue to detect that no offering was
            ' resolved.
            If oVM Is Nothing Then Return Nothing
            Return oVM.ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ServiceType_Label As String
        Get
            Dim strUserLabel = ""
            If UserGetLabelDsc("ProspectusItem_ServiceType", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property ProspectusItem_ServiceType_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' An Undefined user setting falls back to visible in every view mode. Because the
            ' value is never null, no Add-mode test on it is made here.
            Select Case UserCodeCheckVisibility("ProspectusItem_ServiceType")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add, ViewModeEnum.Edit

                        Case ViewModeEnum.View

                    End Select
                    bUserVisible = True
            End Select
            Return bUserVisible

        End Get
    End Property

    <VSEditor("tblProspectusItem", "Activity")>
    Public ReadOnly Property ProspectusItem_Activity As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oVM = ProspectusItem_ProspectusItemLK
            ' Activity is a non-nullable Guid, so Nothing yields the type's default value and
            ' an unresolved offering cannot be told apart by HasValue.
            If oVM Is Nothing Then Return Nothing
            Return oVM.Activity
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Activity_Label As String
        Get
            Dim strUserLabel = ""
            If UserGetLabelDsc("ProspectusItem_Activity", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property ProspectusItem_Activity_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' An Undefined user setting falls back to visible in every view mode.
            Select Case UserCodeCheckVisibility("ProspectusItem_Activity")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add, ViewModeEnum.Edit

                        Case ViewModeEnum.View

                    End Select
                    bUserVisible = True
            End Select
            Return bUserVisible

        End Get
    End Property

    <VSEditor("tblProspectusItem", "ActivityRate1")>
    Public ReadOnly Property ProspectusItem_ActivityRate1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oVM = ProspectusItem_ProspectusItemLK
            ' Each of the four rate slots is optional, so an empty slot and an unresolved
            ' offering both give a result with no value.
            If oVM Is Nothing Then Return Nothing
            Return oVM.ActivityRate1
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ActivityRate1_Label As String
        Get
            Dim strUserLabel = ""
            If UserGetLabelDsc("ProspectusItem_ActivityRate1", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRate1", "Activity Rate 1")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property ProspectusItem_ActivityRate1_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' A user setting, when defined, overrides the Add-mode rule in every view mode.
            Select Case UserCodeCheckVisibility("ProspectusItem_ActivityRate1")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' On Add, rate slot 1 stays hidden until the chosen offering fills
                            ' it. Other modes always show it.
                            If Not ProspectusItem_ActivityRate1.HasValue() Then
                                bUserVisible = False
                            Else
                                bUserVisible = True
                            End If
                        Case Else
                            bUserVisible = True
                    End Select
            End Select
            Return bUserVisible

        End Get
    End Property

    <VSEditor("tblProspectusItem", "ActivityRate2")>
    Public ReadOnly Property ProspectusItem_ActivityRate2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oVM = ProspectusItem_ProspectusItemLK
            If oVM Is Nothing Then Return Nothing
            Return oVM.ActivityRate2
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ActivityRate2_Label As String
        Get
            Dim strUserLabel = ""
            If UserGetLabelDsc("ProspectusItem_ActivityRate2", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRate2", "Activity Rate 2")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property ProspectusItem_ActivityRate2_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' A user setting, when defined, overrides the Add-mode rule in every view mode.
            Select Case UserCodeCheckVisibility("ProspectusItem_ActivityRate2")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' On Add, rate slot 2 stays hidden until the chosen offering fills
                            ' it. Other modes always show it.
                            If Not ProspectusItem_ActivityRate2.HasValue() Then
                                bUserVisible = False
                            Else
                                bUserVisible = True
                            End If
                        Case Else
                            bUserVisible = True
                    End Select
            End Select
            Return bUserVisible

        End Get
    End Property

    <VSEditor("tblProspectusItem", "ActivityRate3")>
    Public ReadOnly Property ProspectusItem_ActivityRate3 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oVM = ProspectusItem_ProspectusItemLK
            If oVM Is Nothing Then Return Nothing
            Return oVM.ActivityRate3
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ActivityRate3_Label As String
        Get
            Dim strUserLabel = ""
            If UserGetLabelDsc("ProspectusItem_ActivityRate3", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRate3", "Activity Rate 3")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property ProspectusItem_ActivityRate3_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' A user setting, when defined, overrides the Add-mode rule in every view mode.
            Select Case UserCodeCheckVisibility("ProspectusItem_ActivityRate3")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' On Add, rate slot 3 stays hidden until the chosen offering fills
                            ' it. Other modes always show it.
                            If Not ProspectusItem_ActivityRate3.HasValue() Then
                                bUserVisible = False
                            Else
                                bUserVisible = True
                            End If
                        Case Else
                            bUserVisible = True
                    End Select
            End Select
            Return bUserVisible

        End Get
    End Property

    <VSEditor("tblProspectusItem", "ActivityRate4")>
    Public ReadOnly Property ProspectusItem_ActivityRate4 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oVM = ProspectusItem_ProspectusItemLK
            If oVM Is Nothing Then Return Nothing
            Return oVM.ActivityRate4
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ActivityRate4_Label As String
        Get
            Dim strUserLabel = ""
            If UserGetLabelDsc("ProspectusItem_ActivityRate4", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRate4", "Activity Rate 4")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property ProspectusItem_ActivityRate4_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' A user setting, when defined, overrides the Add-mode rule in every view mode.
            Select Case UserCodeCheckVisibility("ProspectusItem_ActivityRate4")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add
                            ' On Add, rate slot 4 stays hidden until the chosen offering fills
                            ' it. Other modes always show it.
                            If Not ProspectusItem_ActivityRate4.HasValue() Then
                                bUserVisible = False
                            Else
                                bUserVisible = True
                            End If
                        Case Else
                            bUserVisible = True
                    End Select
            End Select
            Return bUserVisible

        End Get
    End Property

    <VSEditor("tblProspectusItem", "VATCode")>
    Public ReadOnly Property ProspectusItem_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oVM = ProspectusItem_ProspectusItemLK
            ' VATCode is a non-nullable Guid, so Nothing yields the type's default value and
            ' never a null.
            If oVM Is Nothing Then Return Nothing
            Return oVM.VATCode
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property ProspectusItem_VATCode_Label As String
        Get
            Dim strUserLabel = ""
            If UserGetLabelDsc("ProspectusItem_VATCode", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property ProspectusItem_VATCode_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' An Undefined user setting falls back to visible in every view mode.
            Select Case UserCodeCheckVisibility("ProspectusItem_VATCode")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add, ViewModeEnum.Edit

                        Case ViewModeEnum.View

                    End Select
                    bUserVisible = True
            End Select
            Return bUserVisible

        End Get
    End Property

End Class
