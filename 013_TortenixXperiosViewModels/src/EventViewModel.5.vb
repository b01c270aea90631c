' Exposes the editable columns of an event record to a bound view, each as a value property with
' _Label, _Visible and _ToolTip companions, and adds lookup lists, a child collection of event
' extras and construction wiring. Each value getter reads ItemModel when one is loaded. Otherwise
' it reads the same column by name from the lookup view model through LKEventViewModel, and in
' design mode it returns a fixed value. Setters write to ItemModel, raise change notifications for
' the value and any companion derived from it, then report the old value through PropertyModified.
' Labels and tooltips ask user overrides first and fall back to language strings. Visibility asks
' UserCodeCheckVisibility first and otherwise, in the default view mode, hides some fields whose
' value is empty. DefineDependantViewModels must create the child collection before
' CurrentEventExtraViewModel, AddEventExtra or ClearDependencyLists are used.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel


#Region "Properties"

    ''' <summary>
    ''' Nullable key to a report discipline record. With neither ItemModel nor a lookup view model
    ''' the getter returns Nothing. The setter does nothing when ItemModel is absent, so a value
    ''' assigned while only the lookup is loaded is not stored anywhere.
    ''' </summary>
    <VSEditor("tblEvent", "ReportDiscipline")>
    Public Property ReportDiscipline As Guid?
        Get
            ' Design mode returns a fixed value, so the designer never reaches ItemModel or the
            ' lookup.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return If(ItemModel.ReportDiscipline.HasValue, ItemModel.ReportDiscipline, Nothing)
            Else
                If LKEventViewModel IsNot Nothing Then
                    ' GetValue reads the column by its name from the lookup row, typed as a
                    ' nullable Guid.
                    Return LKEventViewModel.GetValue(Of System.Guid?)("ReportDiscipline")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ReportDiscipline
                ' ReportDiscipline_Visible and the lookup-selection property are both derived from
                ' this value, so both are re-notified with it, but only when ChangePropertyValue
                ' reports a change.
                If ChangePropertyValue(ItemModel.ReportDiscipline, value, "ReportDiscipline") Then RaisePropertyChanged("ReportDiscipline") : RaisePropertyChanged("ReportDiscipline_Visible") : RaisePropertyChanged("ReportDiscipline_ReportDisciplineLK")
                ' PropertyModified runs even when the value did not change, passing the value
                ' captured before the write.
                PropertyModified("ReportDiscipline", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label returned through the ByRef argument wins. Otherwise the language string
    ''' keyed by the column name is used, with the English text as fallback.
    ''' </summary>
    Public ReadOnly Property ReportDiscipline_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ReportDiscipline", strResult) = True Then Return strResult
            Return XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether a report discipline is set. Unticking clears the value. Ticking
    ''' selects the first entry of AvailableReportDisciplineLK; when that list is empty, it shows a
    ''' message and leaves the value unset, so the box still reads False.
    ''' </summary>
    Public Property ReportDiscipline_IsChecked As Boolean
        Get
            ' Reads through ReportDiscipline, so design mode and lookup-only states give the same
            ' answer here.
            Return ReportDiscipline.HasValue
        End Get
        Set(ByVal value As Boolean)
            With Me
                ' Captured before any change so PropertyModified can report the previous checked
                ' state.
                Dim oldvalue = .ReportDiscipline.HasValue
                If value = False Then
                    .ReportDiscipline = Nothing
                ElseIf .AvailableReportDisciplineLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & .ReportDiscipline_Label, "No 'Report Disciplines' found. Please close this form and define at least one 'Report Discipline' in order to select this option")
                Else
                    .ReportDiscipline_ReportDisciplineLK = .AvailableReportDisciplineLK(0)
                    .RaisePropertyChanged("ReportDiscipline_ReportDisciplineLK")
                End If
                ' These notifications are raised on every call, including the empty-list case, so
                ' a bound checkbox re-reads the real state, which in that case is still False.
                .RaisePropertyChanged("ReportDiscipline_IsChecked")
                .RaisePropertyChanged("ReportDiscipline_Visible")
                PropertyModified("ReportDiscipline_IsChecked", oldvalue, True)
            End With
        End Set
    End Property

    ''' <summary>
    ''' Visibility rule shared by the _Visible properties here: an explicit Hide or Show from
    ''' UserCodeCheckVisibility wins. When unspecified, the default view mode hides this field while
    ''' ReportDiscipline is Nothing, and any other view mode shows it. Any other enum result falls
    ''' through to False.
    ''' </summary>
    Public ReadOnly Property ReportDiscipline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Default Then
                        If ReportDiscipline Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-empty user-defined tooltip wins. In Visual Basic, the comparison with "" is also True
    ''' for Nothing, so a missing tooltip falls back to the language string too.
    ''' </summary>
    Public ReadOnly Property ReportDiscipline_ToolTip As String
        Get
            Dim strResult As String = UserDefinedToolTip("ReportDiscipline")
            If strResult = "" Then strResult = XperiosLanguage.GetLanguageString("ReportDiscipline_ToolTip", "Enter Report Discipline")
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag column. When neither ItemModel nor the lookup view model is available, the
    ''' getter returns Nothing, which Visual Basic converts to False for a Boolean.
    ''' </summary>
    <VSEditor("tblEvent", "RequestExperience")>
    Public Property RequestExperience As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestExperience
            Else
                If LKEventViewModel IsNot Nothing Then
                    Return LKEventViewModel.GetValue(Of Boolean)("RequestExperience")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.RequestExperience
                ' Only the value itself is re-notified, because RequestExperience_Visible does not
                ' depend on it.
                If ChangePropertyValue(ItemModel.RequestExperience, value, "RequestExperience") Then RaisePropertyChanged("RequestExperience")
                PropertyModified("RequestExperience", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestExperience_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("RequestExperience", strResult) = True Then Return strResult
            Return XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
        End Get
    End Property

    ''' <summary>
    ''' Both view-mode branches return True, so unless user code says Hide, this field is shown even
    ''' when its value is False.
    ''' </summary>
    Public ReadOnly Property RequestExperience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestExperience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property RequestExperience_ToolTip As String
        Get
            Dim strResult As String = UserDefinedToolTip("RequestExperience")
            If strResult = "" Then strResult = XperiosLanguage.GetLanguageString("RequestExperience_ToolTip", "Enter Request Experience")
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Uses the same read and write path as RequestExperience; the Nothing fallback again yields
    ''' False.
    ''' </summary>
    <VSEditor("tblEvent", "RequestReason")>
    Public Property RequestReason As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestReason
            Else
                If LKEventViewModel IsNot Nothing Then
                    Return LKEventViewModel.GetValue(Of Boolean)("RequestReason")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.RequestReason
                If ChangePropertyValue(ItemModel.RequestReason, value, "RequestReason") Then RaisePropertyChanged("RequestReason")
                PropertyModified("RequestReason", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestReason_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("RequestReason", strResult) = True Then Return strResult
            Return XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
        End Get
    End Property

    ''' <summary>
    ''' Shown unless user code hides it; the value plays no part.
    ''' </summary>
    Public ReadOnly Property RequestReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property RequestReason_ToolTip As String
        Get
            Dim strResult As String = UserDefinedToolTip("RequestReason")
            If strResult = "" Then strResult = XperiosLanguage.GetLanguageString("RequestReason_ToolTip", "Enter Request Reason")
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable key to a service type. Without ItemModel or lookup, the getter's Nothing
    ''' becomes the default Guid value rather than a null.
    ''' </summary>
    <VSEditor("tblEvent", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            Else
                If LKEventViewModel IsNot Nothing Then
                    Return LKEventViewModel.GetValue(Of System.Guid)("ServiceType")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ServiceType
                ' The ServiceType_ServiceTypeLK notification keeps a bound lookup selection in
                ' step with the new key.
                If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then RaisePropertyChanged("ServiceType") : RaisePropertyChanged("ServiceType_ServiceTypeLK")
                PropertyModified("ServiceType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ServiceType", strResult) = True Then Return strResult
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            ' There is no empty-value check here, unlike the nullable keys, so in every view mode
            ' ServiceType is shown unless user code hides it.
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim strResult As String = UserDefinedToolTip("ServiceType")
            If strResult = "" Then strResult = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Display string for StartDate. A user formatter that returns True through
    ''' UserGetFormattedValue wins. Otherwise the date is written as a two-digit day, an abbreviated
    ''' month name and a two-digit year, with month names taken from the current UI culture.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted() As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("StartDate", strResult) = True Then Return strResult
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
        End Get
    End Property

    ''' <summary>
    ''' Date column. The setter also raises StartDate_Formatted, because that string is computed
    ''' from this value and has no storage of its own.
    ''' </summary>
    <VSEditor("tblEvent", "StartDate")>
    Public Property StartDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.StartDate
            Else
                If LKEventViewModel IsNot Nothing Then
                    Return LKEventViewModel.GetValue(Of Date)("StartDate")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Date)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.StartDate
                If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then RaisePropertyChanged("StartDate") : RaisePropertyChanged("StartDate_Formatted")
                PropertyModified("StartDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("StartDate", strResult) = True Then Return strResult
            Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Default Then
                        ' Comparing a Date with Nothing tests against the Date default (midnight
                        ' of year one). An unset start date is therefore hidden in the default
                        ' view mode, while any real date shows.
                        If StartDate = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim strResult As String = UserDefinedToolTip("StartDate")
            If strResult = "" Then strResult = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Free-text column; the attribute gives the editor the table, the column and a maximum length
    ''' of 4000. The setter ignores Nothing, so a binding that pushes Nothing leaves the stored text
    ''' unchanged, while an empty string is written.
    ''' </summary>
    <VSEditor("tblEvent", "Tags", MaxLength:=4000)>
    Public Property Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Tags
            Else
                If LKEventViewModel IsNot Nothing Then
                    Return LKEventViewModel.GetValue(Of String)("Tags")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.Tags
                    If ChangePropertyValue(ItemModel.Tags, value, "Tags") Then RaisePropertyChanged("Tags")
                    PropertyModified("Tags", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Tags", strResult) = True Then Return strResult
            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property

    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Default Then
                        ' Tags = "" is True for both Nothing and the empty string, so either one
                        ' hides the field in the default view mode.
                        If Tags = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Tags_ToolTip As String
        Get
            Dim strResult As String = UserDefinedToolTip("Tags")
            If strResult = "" Then strResult = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Integer column; the getter's Nothing fallback becomes 0.
    ''' </summary>
    <VSEditor("tblEvent", "Threshold")>
    Public Property Threshold As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Threshold
            Else
                If LKEventViewModel IsNot Nothing Then
                    Return LKEventViewModel.GetValue(Of Integer)("Threshold")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Threshold
                If ChangePropertyValue(ItemModel.Threshold, value, "Threshold") Then RaisePropertyChanged("Threshold")
                PropertyModified("Threshold", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Threshold_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Threshold", strResult) = True Then Return strResult
            Return XperiosLanguage.GetLanguageString("Threshold", "Threshold")
        End Get
    End Property

    Public ReadOnly Property Threshold_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Threshold")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Default Then
                        ' Threshold = Nothing compares with 0. A threshold of 0 hides the field in
                        ' the default view mode, while 3 or -1 shows it.
                        If Threshold = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Threshold_ToolTip As String
        Get
            Dim strResult As String = UserDefinedToolTip("Threshold")
            If strResult = "" Then strResult = XperiosLanguage.GetLanguageString("Threshold_ToolTip", "Enter Threshold")
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable key, read and written like ServiceType. The setter also notifies
    ''' VATCode_VATCodeLK so a bound lookup selection follows the new key.
    ''' </summary>
    <VSEditor("tblEvent", "VATCode")>
    Public Property VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.VATCode
            Else
                If LKEventViewModel IsNot Nothing Then
                    Return LKEventViewModel.GetValue(Of System.Guid)("VATCode")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.VATCode
                If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then RaisePropertyChanged("VATCode") : RaisePropertyChanged("VATCode_VATCodeLK")
                PropertyModified("VATCode", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("VATCode", strResult) = True Then Return strResult
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            ' Shown unless user code hides it, whatever the view mode or value.
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim strResult As String = UserDefinedToolTip("VATCode")
            If strResult = "" Then strResult = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Venue text, with a maximum length of 255 on the attribute. It has the same Nothing-ignoring
    ''' setter as Tags.
    ''' </summary>
    <VSEditor("tblEvent", "VenueDsc", MaxLength:=255)>
    Public Property VenueDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VenueDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.VenueDsc
            Else
                If LKEventViewModel IsNot Nothing Then
                    Return LKEventViewModel.GetValue(Of String)("VenueDsc")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.VenueDsc
                    If ChangePropertyValue(ItemModel.VenueDsc, value, "VenueDsc") Then RaisePropertyChanged("VenueDsc")
                    PropertyModified("VenueDsc", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property VenueDsc_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("VenueDsc", strResult) = True Then Return strResult
            ' The fallback label reads Venue rather than the column name.
            Return XperiosLanguage.GetLanguageString("VenueDsc", "Venue")
        End Get
    End Property

    Public ReadOnly Property VenueDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Default Then
                        ' Hidden in the default view mode when the venue text is Nothing or empty.
                        If VenueDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VenueDsc_ToolTip As String
        Get
            Dim strResult As String = UserDefinedToolTip("VenueDsc")
            If strResult = "" Then strResult = XperiosLanguage.GetLanguageString("VenueDsc_ToolTip", "Enter Venue")
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Nullable key to a venue room. The setter raises VenueRoom_Visible along with the value,
    ''' because visibility in the default view mode depends on whether a room is set.
    ''' </summary>
    <VSEditor("tblEvent", "VenueRoom")>
    Public Property VenueRoom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return If(ItemModel.VenueRoom.HasValue, ItemModel.VenueRoom, Nothing)
            Else
                If LKEventViewModel IsNot Nothing Then
                    Return LKEventViewModel.GetValue(Of System.Guid?)("VenueRoom")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.VenueRoom
                If ChangePropertyValue(ItemModel.VenueRoom, value, "VenueRoom") Then RaisePropertyChanged("VenueRoom") : RaisePropertyChanged("VenueRoom_Visible")
                PropertyModified("VenueRoom", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VenueRoom_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("VenueRoom", strResult) = True Then Return strResult
            Return XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether a venue room is set. Unlike ReportDiscipline_IsChecked, it shows no
    ''' message when no room is available.
    ''' </summary>
    Public Property VenueRoom_IsChecked As Boolean
        Get
            ' Reads through VenueRoom, so it follows ItemModel, the lookup or design mode in the
            ' same way.
            Return VenueRoom.HasValue
        End Get
        Set(ByVal value As Boolean)
            With Me
                ' Captured before the write so PropertyModified reports the prior checked state.
                Dim oldvalue = .VenueRoom.HasValue
                ' Ticking takes the first room the room picker offers; with none, the box still
                ' reads False.
                If value = False Then
                    .VenueRoom = Nothing
                Else
                    ' The ?. operators also cover GetAvailableLK returning Nothing, not only an
                    ' empty list; both cases end in assigning Nothing.
                    .VenueRoom = .GetAvailableLK(Of LKVenueRoomViewModel)()?.FirstOrDefault()?.ID
                End If
                .RaisePropertyChanged("VenueRoom_IsChecked")
                .RaisePropertyChanged("VenueRoom_Visible")
                PropertyModified("VenueRoom_IsChecked", oldvalue, True)
            End With
        End Set
    End Property

    ''' <summary>
    ''' Hidden in the default view mode while no room is set.
    ''' </summary>
    Public ReadOnly Property VenueRoom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueRoom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Default Then
                        If VenueRoom Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VenueRoom_ToolTip As String
        Get
            Dim strResult As String = UserDefinedToolTip("VenueRoom")
            If strResult = "" Then strResult = XperiosLanguage.GetLanguageString("VenueRoom_ToolTip", "Enter Venue Room")
            Return strResult
        End Get
    End Property

#End Region

#Region "Lookup Properties"

#Region "Read only properties from the base lookup"

    ''' <summary>
    ''' The value from GetAbbrv is used when non-empty. Otherwise the lookup view model's own
    ''' abbreviation is used, or, with no lookup loaded, one computed by
    ''' CoreFunctions.GetAbbreviation from DisplayName. In design mode a fixed sample is returned.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim strAbbrv As String = GetAbbrv()
            If strAbbrv = "" Then
                If LKViewModel Is Nothing Then
                    strAbbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    strAbbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return strAbbrv
        End Get
    End Property

    ''' <summary>
    ''' Priority order: a non-empty GetDisplayName result, then the lookup's DisplayName when a
    ''' lookup is loaded, else EventDsc. On that last branch, an empty or missing description on a
    ''' record that ItemModel marks as added gives the new-record text; otherwise the result is an
    ''' empty string, never Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim result As String = GetDisplayName()
            If result = "" Then
                If LKViewModel Is Nothing Then
                    result = Me.EventDsc
                    If result Is Nothing Then result = ""
                    If result = "" Then
                        ' The nested single-line If checks ItemModel for Nothing before reading
                        ' IsAdded.
                        If ItemModel IsNot Nothing Then If ItemModel.IsAdded Then result = "Adding New Record"
                    End If
                Else
                    result = LKViewModel.DisplayName
                End If
            End If
            Return result
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Child collection of event extras. DefineDependantViewModels creates it and
    ''' ClearDependencyLists empties it.
    ''' </summary>
    Public Property EventExtraViewModelCollection As EventExtraViewModelCollection
        Get
            Return _EventExtraViewModelCollection
        End Get
        Set(value As EventExtraViewModelCollection)
            _EventExtraViewModelCollection = value
        End Set
    End Property

    ''' <summary>
    ''' The current event extra is held by the collection, not here, so the collection must exist
    ''' before this is read or written. The empty name given to ChangePropertyValue is followed by
    ''' an explicit notification under this property's own name.
    ''' </summary>
    Public Property CurrentEventExtraViewModel As EventExtraViewModel
        Get
            Return Me.EventExtraViewModelCollection.CurrentListViewModel
        End Get
        Set(value As EventExtraViewModel)
            If ChangePropertyValue(Me.EventExtraViewModelCollection.CurrentListViewModel, value, "") Then RaisePropertyChanged("CurrentEventExtraViewModel")
        End Set
    End Property

#End Region

#Region "Visible Properties"

    ''' <summary>
    ''' Typed view of the base LKViewModel. The value getters read columns by name from it when no
    ''' ItemModel is loaded.
    ''' </summary>
    Public ReadOnly Property LKEventViewModel As LKEventViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#End Region

#Region "Parent viewmodel properties"

    ''' <summary>
    ''' Holds the extract parent passed to SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As EventViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As EventViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Parameterless construction leaves root, parent and complex flag unset and does not call
    ''' InitialiseViewModel.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Root, parent and complex flag are all assigned before InitialiseViewModel is called, so
    ''' initialisation finds them already set.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Builds the event extras collection with this view model as its parent and the same root.
    ''' CurrentEventExtraViewModel, AddEventExtra and ClearDependencyLists all depend on it.
    ''' </summary>
    Public Overrides Sub DefineDependantViewModels()
        Me.EventExtraViewModelCollection = New EventExtraViewModelCollection(RootViewModel, Me, True)
    End Sub

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    ''' <summary>
    ''' Empties the event extras collection, passing True to ClearCollection.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
        Me.EventExtraViewModelCollection.ClearCollection(True)
    End Sub

#End Region

    ''' <summary>
    ''' The new model is created through ItemModel, so a loaded ItemModel is required. It is wrapped
    ''' in a new view model bound to the extras collection, and this record is flagged as modified.
    ''' The collection is then refreshed with Last as the current-record choice, so the newest entry
    ''' becomes current. The wrapper created here is the one returned.
    ''' </summary>
    Function AddEventExtra() As EventExtraViewModel
        Dim newEventExtraModel = ItemModel.AddEventExtra()
        Dim newEventExtraViewModel = New EventExtraViewModel(Me.EventExtraViewModelCollection, True, newEventExtraModel, Nothing, False)
        Modified = True
        Me.EventExtraViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
        Return newEventExtraViewModel
    End Function

#Region "Redefined methods from the RecordCardBaseViewModel"

    ''' <summary>
    ''' Record identity for this card is EventID.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.EventID = ID
    End Sub

#End Region

#Region "Lookups"

    ''' <summary>
    ''' Source list for the academic year lookup, assigned from outside; AvailableAcademicYearLK
    ''' filters it.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Return _AcademicYearLK
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            _AcademicYearLK = value
        End Set
    End Property

#Region "AcademicYear"

    ''' <summary>
    ''' Returns Nothing when no source list is assigned; otherwise returns the list after
    ''' FilterLookup, keyed by AcademicYear.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If AcademicYearLK Is Nothing Then Return Nothing
            Return Me.FilterLookup("AcademicYear", AcademicYearLK)
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Source list for activity cancel reasons, read by AvailableActivityCancelReasonLK.
    ''' </summary>
    Public Property ActivityCancelReasonLK As List(Of LKActivityCancelReasonViewModel)
        Get
            Return _ActivityCancelReasonLK
        End Get
        Set(value As List(Of LKActivityCancelReasonViewModel))
            _ActivityCancelReasonLK = value
        End Set
    End Property

#Region "ActivityCancelReason"

    ''' <summary>
    ''' Returns Nothing without a source list; otherwise returns the FilterLookup result keyed by
    ''' ActivityCancelReason.
    ''' </summary>
    Public ReadOnly Property AvailableActivityCancelReasonLK As List(Of LKActivityCancelReasonViewModel)
        Get
            If ActivityCancelReasonLK Is Nothing Then Return Nothing
            Return Me.FilterLookup("ActivityCancelReason", ActivityCancelReasonLK)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Source list for activity levels, stored and returned exactly as assigned.
    ''' </summary>
    Public Property ActivityLevelLK As List(Of LKActivityLevelViewModel)
        Get
            Return _ActivityLevelLK
        End Get
        Set(value As List(Of LKActivityLevelViewModel))
            _ActivityLevelLK = value
        End Set
    End Property


#End Region


#Region "Properties from Extract Viewmodel"

    Private m_ActivitySelectedTabIndex As Integer = 0

#End Region

End Class
