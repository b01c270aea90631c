' Wraps one ConsultationEventServiceType row for data binding. Each column is exposed as a
' property, with a label, a tooltip and a visibility flag alongside it. Nullable link columns also
' get an IsChecked property. Each getter tries, in order: design mode, the loaded ItemModel, then
' LKConsultationEventServiceTypeViewModel read by column name. Each setter writes only into
' ItemModel, raises change notifications for the property and any property derived from it, flags
' the item (and the parent collection when attached) as modified, and then calls PropertyModified
' with the old value. Checking an IsChecked box either clears the column through its setter or,
' for columns with an Available list, assigns the first entry through the matching lookup
' property.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeViewModel
    Inherits ListModifyItemBaseViewModel

#Region "  Local RecordSet Data"

    ''' <summary>
    ''' Each list is typed to the lookup view model of its table, one list for each of eight tables;
    ''' the foreign key region below also covers ActivityPlan and School, which have no list here.
    ''' </summary>
    Private m_AuditionLK As List(Of LKAuditionViewModel)   'Local record set - used to contain records provided by SP_GetAllAuditionLK SP
    Private m_CentreLK As List(Of LKCentreViewModel)   'Local record set - used to contain records provided by SP_GetAllCentreLK SP
    Private m_EventLK As List(Of LKEventViewModel)   'Local record set - used to contain records provided by SP_GetAllEventLK SP
    Private m_ExamSessionLK As List(Of LKExamSessionViewModel)   'Local record set - used to contain records provided by SP_GetAllExamSessionLK SP
    Private m_GroupLK As List(Of LKGroupViewModel)   'Local record set - used to contain records provided by SP_GetAllGroupLK SP
    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)   'Local record set - used to contain records provided by SP_GetAllServiceTypeLK SP
    Private m_StudyLK As List(Of LKStudyViewModel)   'Local record set - used to contain records provided by SP_GetAllStudyLK SP
    Private m_TeacherLK As List(Of LKTeacherViewModel)   'Local record set - used to contain records provided by SP_GetAllTeacherLK SP

#End Region

#Region "  Forign Key Definitions"

    '============================================================================================
    ' FK_tblConsultationEventServiceType_tblActivityPlan_ActivityPlan - 4 Links
    ' Columns ->
    '           tblConsultationEventServiceType.ActivityPlan -> tblActivityPlan.Id
    '============================================================================================

    Private m_ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel


    '============================================================================================
    ' FK_tblConsultationEventServiceType_tblAudition_Audition - 4 Links
    ' Columns ->
    '           tblConsultationEventServiceType.Audition -> tblAudition.Id
    '============================================================================================

    Private m_Audition_AuditionLK As LKAuditionViewModel


    '============================================================================================
    ' FK_tblConsultationEventServiceType_tblCentre_CentreID - 2 Links
    ' Columns ->
    '           tblConsultationEventServiceType.CentreID -> tblCentre.Id
    '============================================================================================

    Private m_CentreID_CentreLK As LKCentreViewModel


    '============================================================================================
    ' FK_tblConsultationEventServiceType_tblEvent_EventID - 2 Links
    ' Columns ->
    '           tblConsultationEventServiceType.EventID -> tblEvent.Id
    '============================================================================================

    Private m_EventID_EventLK As LKEventViewModel


    '============================================================================================
    ' FK_tblConsultationEventServiceType_tblExamSession_ExamSession - 4 Links
    ' Columns ->
    '           tblConsultationEventServiceType.ExamSession -> tblExamSession.Id
    '============================================================================================

    Private m_ExamSession_ExamSessionLK As LKExamSessionViewModel


    '============================================================================================
    ' FK_tblConsultationEventServiceType_tblGroup_GroupID - 2 Links
    ' Columns ->
    '           tblConsultationEventServiceType.GroupID -> tblGroup.Id
    '============================================================================================

    Private m_GroupID_GroupLK As LKGroupViewModel


    '============================================================================================
    ' FK_tblConsultationEventServiceType_tblSchool_SchoolID - 4 Links
    ' Columns ->
    '           tblConsultationEventServiceType.SchoolID -> tblSchool.Id
    '============================================================================================

    Private m_SchoolID_SchoolLK As LKSchoolViewModel


    '============================================================================================
    ' FK_tblConsultationEventServiceType_tblServiceType_ServiceType - 3 Links
    ' Columns ->
    '           tblConsultationEventServiceType.ServiceType -> tblServiceType.Id
    '============================================================================================

    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel


    '============================================================================================
    ' FK_tblConsultationEventServiceType_tblStudy_Study - 3 Links
    ' Columns ->
    '           tblConsultationEventServiceType.Study -> tblStudy.Id
    '============================================================================================

    Private m_Study_StudyLK As LKStudyViewModel


    '============================================================================================
    ' FK_tblConsultationEventServiceType_tblTeacher_TeacherID - 2 Links
    ' Columns ->
    '           tblConsultationEventServiceType.TeacherID -> tblTeacher.Id
    '============================================================================================

    Private m_TeacherID_TeacherLK As LKTeacherViewModel


#End Region

    ''' <summary>
    ''' Typed view of the inherited ParentListCollection. DirectCast throws InvalidCastException if
    ''' the parent is another collection type and passes Nothing through; the setters below reach it
    ''' only when Attached is True.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ConsultationEventServiceTypeViewModelCollection
        Get
            ' Nothing here is cached, so the cast runs on every access and always reflects the
            ' current ParentListCollection.
            Return DirectCast(ParentListCollection, ConsultationEventServiceTypeViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over the inherited ItemModelBase slot. When it is Nothing, every getter falls
    ''' back to the lookup view model and every setter does nothing.
    ''' </summary>
    Public Property ItemModel As ConsultationEventServiceTypeModel
        Get
            ' DirectCast throws if ItemModelBase holds a model of another type, so only a
            ' ConsultationEventServiceTypeModel may be stored there.
            Return DirectCast(ItemModelBase, ConsultationEventServiceTypeModel)
        End Get
        Set(value As ConsultationEventServiceTypeModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable link column. The getter checks design mode first, then the loaded ItemModel, then
    ''' the lookup view model, and returns Nothing when neither model exists.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "ActivityID")>
    Public Property ActivityID As Guid?
        Get
            Dim result As Guid?
            ' Design mode returns a fixed Guid before any model is touched, so the designer can
            ' render the field without an item instance.
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The HasValue test only passes the nullable through; both branches give the same
                ' result as assigning ItemModel.ActivityID directly.
                If ItemModel.ActivityID.HasValue Then
                    result = ItemModel.ActivityID
                Else
                    result = Nothing
                End If
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                ' The fallback reads the column by its string name, so the string must match the
                ' column the lookup view model carries; a rename of the property alone won't
                ' update it.
                result = LKConsultationEventServiceTypeViewModel.GetValue(Of Guid?)("ActivityID")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' Without an ItemModel the assignment is dropped silently, so a row reached only
            ' through the lookup view model can't be edited through these properties.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' can report what the column held before this call.
                Dim oldValue As Guid? = ItemModel.ActivityID
                ' Notifications fire only when ChangePropertyValue returns True.
                ' ActivityID_Visible is raised as well, because in ViewMode 0 its result depends
                ' on whether ActivityID has a value.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.ActivityID, value, "ActivityID") Then
                    RaisePropertyChanged("ActivityID")
                    RaisePropertyChanged("ActivityID_Visible")
                End If
                ' These steps run on every call that has a model, whether or not the value
                ' differed. Assigning the same value still marks the model, the item and, when
                ' attached, the parent collection as modified.
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified runs last, after the model and the flags are updated, so
                ' anything it triggers sees the new state.
                Me.PropertyModified(Of Guid?)("ActivityID", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, the label it supplies is used. Otherwise the language
    ''' table is asked for key 'ActivityID', with 'Activity ID' as the default text.
    ''' </summary>
    Public ReadOnly Property ActivityID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityID", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of ActivityID, where checked means a value is present. Unchecking clears
    ''' ActivityID through its setter. Checking True assigns nothing for this column, so the box
    ''' reads back unchecked until a value is set elsewhere.
    ''' </summary>
    Public Property ActivityID_IsChecked As Boolean
        Get
            Return ActivityID.HasValue
        End Get
        Set(value As Boolean)
            ' oldValue is the HasValue state before any change; PropertyModified reports it as the
            ' checkbox's previous state.
            Dim oldValue As Boolean
            oldValue = ActivityID.HasValue
            If Not value Then
                ActivityID = Nothing
            End If
            ' Raised on every call, including calls that changed nothing, so a bound checkbox
            ' re-reads the getter and returns to the HasValue state.
            RaisePropertyChanged("ActivityID_IsChecked")
            RaisePropertyChanged("ActivityID_Visible")
            Me.PropertyModified(Of Boolean)("ActivityID_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Hide and Show from UserCodeCheckVisibility decide outright. NotSpecified shows the field
    ''' except in ViewMode 0, where an empty ActivityID hides it, and any other enum value hides it.
    ''' Example: NotSpecified, ViewMode 0 and ActivityID Nothing give False; the same with ViewMode
    ''' 1 gives True.
    ''' </summary>
    Public ReadOnly Property ActivityID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ActivityID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not ActivityID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip is tried first. An empty result, or Nothing since VB's = treats Nothing
    ''' as equal to "", falls back to language key 'ActivityID_ToolTip'. Label and tooltip use
    ''' different keys: the bare column name, versus the name plus _ToolTip.
    ''' </summary>
    Public ReadOnly Property ActivityID_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ActivityID")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ActivityID_ToolTip", "Enter Activity ID")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Same read order and write path as ActivityID. On a real change, the setter also raises
    ''' ActivityPlan_ActivityPlanLK so a bound lookup selector re-reads once the Guid changes.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "ActivityPlan")>
    Public Property ActivityPlan As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ActivityPlan.HasValue Then
                    result = ItemModel.ActivityPlan
                Else
                    result = Nothing
                End If
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                result = LKConsultationEventServiceTypeViewModel.GetValue(Of Guid?)("ActivityPlan")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityPlan
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.ActivityPlan, value, "ActivityPlan") Then
                    RaisePropertyChanged("ActivityPlan")
                    RaisePropertyChanged("ActivityPlan_Visible")
                    ' The lookup property is notified only inside the changed branch, so an
                    ' assignment of the same Guid leaves the selector alone.
                    RaisePropertyChanged("ActivityPlan_ActivityPlanLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("ActivityPlan", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityPlan", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' As with ActivityID_IsChecked, checking only raises notifications and no Available list is
    ''' consulted. A value has to come from the lookup selector or from code.
    ''' </summary>
    Public Property ActivityPlan_IsChecked As Boolean
        Get
            Return ActivityPlan.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            oldValue = ActivityPlan.HasValue
            If Not value Then
                ActivityPlan = Nothing
            End If
            RaisePropertyChanged("ActivityPlan_IsChecked")
            RaisePropertyChanged("ActivityPlan_Visible")
            Me.PropertyModified(Of Boolean)("ActivityPlan_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Under NotSpecified, ViewMode 0 hides an empty ActivityPlan and every other ViewMode shows
    ''' it. Hide, Show and unknown values behave as for ActivityID.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not ActivityPlan.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ActivityPlan")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ActivityPlan_ToolTip", "Enter Activity Plan")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Audition uses the same resolution order as the other nullable links. On a real change, its
    ''' setter raises Audition, Audition_Visible and Audition_AuditionLK together.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "Audition")>
    Public Property Audition As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Audition.HasValue Then
                    result = ItemModel.Audition
                Else
                    result = Nothing
                End If
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                result = LKConsultationEventServiceTypeViewModel.GetValue(Of Guid?)("Audition")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Audition
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.Audition, value, "Audition") Then
                    RaisePropertyChanged("Audition")
                    RaisePropertyChanged("Audition_Visible")
                    RaisePropertyChanged("Audition_AuditionLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("Audition", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Audition_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Audition", label) Then
                label = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Unlike ActivityID, checking Audition picks a value. With no rows in AvailableAuditionLK a
    ''' message is shown and nothing is set; otherwise the first row is assigned through
    ''' Audition_AuditionLK.
    ''' </summary>
    Public Property Audition_IsChecked As Boolean
        Get
            Return Audition.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            oldValue = Audition.HasValue
            If Not value Then
                Audition = Nothing
            ElseIf AvailableAuditionLK.Count = 0 Then
                ' The first argument joins 'Select ' with Audition_Label, so a label set through
                ' UserGetLabelDsc also shows in the message.
                BaseViewModel.DisplayMessage("Select " & Audition_Label, "No 'Auditions' found. Please close this form and define at least one 'Audition' in order to select this option")
            Else
                ' Index 0 is used even when an Audition is already set, so checking an
                ' already-checked box replaces the current choice. Example: with list [A, B, C]
                ' and current B, setting IsChecked to True assigns A to Audition_AuditionLK.
                Audition_AuditionLK = AvailableAuditionLK(0)
                ' Raised explicitly so a bound selector shows the row chosen at index 0.
                RaisePropertyChanged("Audition_AuditionLK")
            End If
            RaisePropertyChanged("Audition_IsChecked")
            RaisePropertyChanged("Audition_Visible")
            Me.PropertyModified(Of Boolean)("Audition_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Audition_Visible As Boolean
        Get
            Dim result As Boolean
            ' The same Hide/Show/NotSpecified rule as ActivityID_Visible, with Audition.HasValue
            ' as the ViewMode 0 test.
            Select Case UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not Audition.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Audition_ToolTip As String
        Get
            ' Tooltip fallback key is 'Audition_ToolTip' with default text 'Enter Audition'.
            Dim toolTip As String = UserDefinedToolTip("Audition")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Audition_ToolTip", "Enter Audition")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' CentreID mirrors Audition: it is nullable, is resolved from the model and then the lookup
    ''' view model, and its setter raises CentreID_CentreLK on a real change.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "CentreID")>
    Public Property CentreID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.CentreID.HasValue Then
                    result = ItemModel.CentreID
                Else
                    result = Nothing
                End If
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                result = LKConsultationEventServiceTypeViewModel.GetValue(Of Guid?)("CentreID")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.CentreID
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.CentreID, value, "CentreID") Then
                    RaisePropertyChanged("CentreID")
                    RaisePropertyChanged("CentreID_Visible")
                    RaisePropertyChanged("CentreID_CentreLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("CentreID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CentreID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CentreID", label) Then
                label = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checking picks AvailableCentreLK(0), or shows a message when that list is empty. The message
    ''' title is built from CentreID_Label, so a user-defined label also changes it.
    ''' </summary>
    Public Property CentreID_IsChecked As Boolean
        Get
            Return CentreID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            oldValue = CentreID.HasValue
            If Not value Then
                CentreID = Nothing
            ElseIf AvailableCentreLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & CentreID_Label, "No 'Centres' found. Please close this form and define at least one 'Centre' in order to select this option")
            Else
                ' The assignment goes through the lookup property, not the CentreID setter
                ' directly, so the chosen row sets what the selector displays.
                CentreID_CentreLK = AvailableCentreLK(0)
                RaisePropertyChanged("CentreID_CentreLK")
            End If
            RaisePropertyChanged("CentreID_IsChecked")
            RaisePropertyChanged("CentreID_Visible")
            Me.PropertyModified(Of Boolean)("CentreID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CentreID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not CentreID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property CentreID_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("CentreID")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("CentreID_ToolTip", "Enter Centre ID")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid, so there is no HasValue step. The last-resort Nothing assigns the default
    ''' Guid, so an item with neither model reads as a Guid, not as a missing value.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "ConsultationEvent")>
    Public Property ConsultationEvent As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.ConsultationEvent
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                ' GetValue is called with Guid rather than Guid?, matching the non-nullable
                ' property type.
                result = LKConsultationEventServiceTypeViewModel.GetValue(Of Guid)("ConsultationEvent")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid)
            ' No _Visible notification is raised here because ConsultationEvent_Visible doesn't
            ' depend on the value.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ConsultationEvent
                If Me.ChangePropertyValue(Of Guid)(ItemModel.ConsultationEvent, value, "ConsultationEvent") Then
                    RaisePropertyChanged("ConsultationEvent")
                    ' The lookup-side property ConsultationEvent_ConsultationEventLK is
                    ' re-announced so any selector bound to it refreshes after a real change.
                    RaisePropertyChanged("ConsultationEvent_ConsultationEventLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid)("ConsultationEvent", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsultationEvent_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ConsultationEvent", label) Then
                label = XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' There is no emptiness test: under NotSpecified both ViewMode branches return True, so only
    ''' Hide or an unknown enum value hides this field.
    ''' </summary>
    Public ReadOnly Property ConsultationEvent_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ConsultationEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ConsultationEvent_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ConsultationEvent")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ConsultationEvent_ToolTip", "Enter Consultation Event")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The lookup fallback reads column 'ID' rather than the property name, so for this property
    ''' the lookup view model's ID column is what the getter returns.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "ConsultationEventServiceType")>
    Public Property ConsultationEventServiceType As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.ConsultationEventServiceType
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                result = LKConsultationEventServiceTypeViewModel.GetValue(Of Guid)("ID")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ConsultationEventServiceType
                ' Only the property itself is notified on a change; nothing else in this class
                ' derives from it.
                If Me.ChangePropertyValue(Of Guid)(ItemModel.ConsultationEventServiceType, value, "ConsultationEventServiceType") Then
                    RaisePropertyChanged("ConsultationEventServiceType")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid)("ConsultationEventServiceType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsultationEventServiceType_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ConsultationEventServiceType", label) Then
                label = XperiosLanguage.GetLanguageString("ConsultationEventServiceType", "Consultation Event Service Type")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' As with ConsultationEvent, NotSpecified shows the field in every ViewMode, whatever the
    ''' value.
    ''' </summary>
    Public ReadOnly Property ConsultationEventServiceType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ConsultationEventServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ConsultationEventServiceType_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ConsultationEventServiceType")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ConsultationEventServiceType_ToolTip", "Enter Consultation Event Service Type")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 4000 is declared on the attribute only; the setter itself doesn't truncate the
    ''' text or check its length.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "Description", MaxLength:=4000)>
    Public Property Description As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a literal placeholder text instead of reading any model.
                result = "(Description Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Description
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                result = LKConsultationEventServiceTypeViewModel.GetValue(Of String)("Description")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' Nothing is ignored entirely, including the modified flags, so Description can't be
            ' set to Nothing through this setter; an empty string is accepted and stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Description
                If Me.ChangePropertyValue(Of String)(ItemModel.Description, value, "Description") Then
                    RaisePropertyChanged("Description")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("Description", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Description_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Description", label) Then
                label = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Description_Visible As Boolean
        Get
            Dim result As Boolean
            ' No Description_Visible notification is raised by the setter, so after edits in
            ' ViewMode 0 a bound visibility only refreshes when something else re-reads it.
            Select Case UserCodeCheckVisibility("Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' VB's = treats Nothing and "" as equal, so in ViewMode 0 a missing
                        ' Description and an empty one both hide the field.
                        If Description = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Description_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Description")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Description_ToolTip", "Enter Description")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' EventID follows the nullable pattern. On a real change, its setter raises EventID,
    ''' EventID_Visible and EventID_EventLK.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "EventID")>
    Public Property EventID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.EventID.HasValue Then
                    result = ItemModel.EventID
                Else
                    result = Nothing
                End If
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                result = LKConsultationEventServiceTypeViewModel.GetValue(Of Guid?)("EventID")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.EventID
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.EventID, value, "EventID") Then
                    RaisePropertyChanged("EventID")
                    RaisePropertyChanged("EventID_Visible")
                    RaisePropertyChanged("EventID_EventLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("EventID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EventID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("EventID", label) Then
                label = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' The same pick-first rule as Audition and CentreID, applied to AvailableEventLK. Unchecking
    ''' clears EventID through its setter, and an empty list leaves the box unchecked after the
    ''' message.
    ''' </summary>
    Public Property EventID_IsChecked As Boolean
        Get
            Return EventID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            oldValue = EventID.HasValue
            If Not value Then
                EventID = Nothing
            ElseIf AvailableEventLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & EventID_Label, "No 'Events' found. Please close this form and define at least one 'Event' in order to select this option")
            Else
                ' Re-checking an already-set EventID replaces it with the first event in
                ' AvailableEventLK.
                EventID_EventLK = AvailableEventLK(0)
                RaisePropertyChanged("EventID_EventLK")
            End If
            RaisePropertyChanged("EventID_IsChecked")
            RaisePropertyChanged("EventID_Visible")
            Me.PropertyModified(Of Boolean)("EventID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property EventID_Visible As Boolean
        Get
            Dim result As Boolean
            ' The ViewMode 0 test here is EventID.HasValue; the other cases match every nullable
            ' column's visibility rule.
            Select Case UserCodeCheckVisibility("EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not EventID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property EventID_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("EventID")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("EventID_ToolTip", "Enter Event ID")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' ExamSession follows the same read order. On a real change, its setter raises ExamSession,
    ''' ExamSession_Visible and ExamSession_ExamSessionLK.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "ExamSession")>
    Public Property ExamSession As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ExamSession.HasValue Then
                    result = ItemModel.ExamSession
                Else
                    result = Nothing
                End If
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                result = LKConsultationEventServiceTypeViewModel.GetValue(Of Guid?)("ExamSession")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ExamSession
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.ExamSession, value, "ExamSession") Then
                    RaisePropertyChanged("ExamSession")
                    RaisePropertyChanged("ExamSession_Visible")
                    RaisePropertyChanged("ExamSession_ExamSessionLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified receives the previous nullable, which is Nothing when the field
                ' was unset before this assignment.
                Me.PropertyModified(Of Guid?)("ExamSession", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ExamSession_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ExamSession", label) Then
                label = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' If AvailableExamSessionLK has rows, the first is assigned and ExamSession_ExamSessionLK is
    ''' re-announced before IsChecked and Visible are raised; an empty list shows the message and
    ''' leaves ExamSession unchanged.
    ''' </summary>
    Public Property ExamSession_IsChecked As Boolean
        Get
            Return ExamSession.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            oldValue = ExamSession.HasValue
            If Not value Then
                ExamSession = Nothing
            ElseIf AvailableExamSessionLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ExamSession_Label, "No 'Exam Sessions' found. Please close this form and define at least one 'Exam Session' in order to select this option")
            Else
                ExamSession_ExamSessionLK = AvailableExamSessionLK(0)
                RaisePropertyChanged("ExamSession_ExamSessionLK")
            End If
            RaisePropertyChanged("ExamSession_IsChecked")
            RaisePropertyChanged("ExamSession_Visible")
            Me.PropertyModified(Of Boolean)("ExamSession_IsChecked", oldValue, True)
        End Set
    End Property

End Class
