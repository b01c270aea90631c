Imports System.Collections.Concurrent

Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ClientServices

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region " View Filters "

#Region " AdditionalInformationForm_TortenixFormDsc "

    ''' <summary>
    ''' Every _Visible property in this class follows this rule. User code may force the field
    ''' hidden or shown. Under Default the field is shown outside Display mode, and in Display
    ''' mode it is hidden only when its value is empty.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' VB string equality treats Nothing and "" alike, so a missing or
                        ' empty description hides the field in Display mode.
                        If AdditionalInformationForm_TortenixFormDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            ' This is reached only for a result other than the three cases above, and the
            ' field is then hidden.
            Return False
        End Get
    End Property

#End Region

#Region " AdditionalInformationForm_TortenixFormType "

    <Tortenix.Core.VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Integer
        Get
            ' Design mode returns a fixed sample value, so the form lookup is never read while
            ' designing.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' With no linked form, ?. yields Nothing, which becomes 0 for an Integer
                ' return. A 0 then formats as an empty string and hides the field in Display
                ' mode.
                Return AdditionalInformationForm_TortenixFormLK?.TortenixFormType
            End If

        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim Str As String = ""
            ' A True result means user code has already put the text in Str, which is returned
            ' as is.
            If UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", Str) Then
            Else
                ' Form type codes 1 to 8 map to fixed names. Any other code, including 0 for
                ' no linked form, gives an empty string.
                Select Case AdditionalInformationForm_TortenixFormType
                    Case 1
                        Str = "Audition Application"
                    Case 2
                        Str = "Event Application"
                    Case 3
                        Str = "Exam Application"
                    Case 4
                        Str = "Group Application"
                    Case 5
                        Str = "Tuition Application"
                    Case 6
                        Str = "Hire Application"
                    Case 7
                        Str = "Record Card"
                    Case 8
                        Str = "Note Of Interest"
                    Case Else
                        Str = ""
                End Select
            End If
            Return Str
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim s As String = ""
            ' A True result means user code supplied the label in s. The language lookup is
            ' made only otherwise.
            If UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", s) Then
            Else
                s = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return s
        End Get
    End Property

#Region " AdditionalInformationForm_TortenixFormType_Visible "

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' For an Integer, Nothing means 0. A form type of 0, which is what an
                        ' unlinked form yields, hides the field in Display mode.
                        If AdditionalInformationForm_TortenixFormType = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            ' As above, any other visibility result hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The per-type flags have no empty check. Under Default each one is always visible, and
    ''' only user code can hide it.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region " AdditionalInformationForm_Archive "

    <Tortenix.Core.VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Assigning to the property name sets the getter's return value. A missing
                ' form gives Nothing, which becomes False.
                AdditionalInformationForm_Archive = AdditionalInformationForm_TortenixFormLK?.Archive
            End If

        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("AdditionalInformationForm_Archive", s) Then
            Else
                s = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                    End If
                    ' A Boolean has no empty state, so under Default this field is shown in
                    ' every view mode, including Display.
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " Async Loaders "

    ''' <summary>
    ''' This is the awaitable counterpart to the getter's background load. The lookup is fetched
    ''' only after the pupil list has loaded and, in Groups mode, after this group's activities
    ''' have loaded. PupilID_PupilLKAsync runs last.
    ''' </summary>
    Public Overloads Async Function EnsurePupilID_PupilLKLoadedAsync() As Threading.Tasks.Task
        Await Tortenix.Xperios.ClientServices.GroupActivityMonitor.PupilModeMonitor.WaitforPupilsLoadedAsync()
        If ParentCollection.GroupModeEnum = GroupModeEnum.Groups Then
            Await Tortenix.Xperios.ClientServices.GroupActivityMonitor.PupilModeMonitor.WaityForGroupsActivitiesLoadedAsync(GroupID)
        End If
        Await PupilID_PupilLKAsync(False)
    End Function

#Region "PupilID_PupilLK"

    Private m_PupilID_PupilLK As LKPupilViewModel
    Public Property PupilID_PupilLK As LKPupilViewModel
        Get
            If PupilID IsNot Nothing Then
                ' A lookup held for a different pupil counts as missing, so a changed PupilID
                ' refreshes it on the next read.
                If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID Then
                    ' The getter does not wait for this task. While the load runs it returns
                    ' the old lookup or Nothing, and until m_PupilID_PupilLK matches PupilID
                    ' every read starts another load.
                    System.Threading.Tasks.Task.Run(Async Function() Await PupilID_PupilLKAsync(False))
                End If
            Else
                ' Clearing PupilID also drops the cached lookup, so an empty ID never returns
                ' the previous pupil.
                m_PupilID_PupilLK = Nothing
            End If
            Return m_PupilID_PupilLK
        End Get
        Set(ByVal value As LKPupilViewModel)

            ' The lookup is stored first, and its ID is copied into PupilID only when the two
            ' differ, so reassigning the same pupil marks nothing as modified. Assigning
            ' Nothing clears the cached lookup but leaves PupilID unchanged.
            m_PupilID_PupilLK = value
            If m_PupilID_PupilLK IsNot Nothing Then
                ' The Is Nothing test makes a first assignment, made while PupilID is still
                ' unset, count as a change.
                If PupilID <> m_PupilID_PupilLK.ID OrElse PupilID Is Nothing Then
                    PupilID = m_PupilID_PupilLK.ID
                    ' An attached member reports the change on its ParentCollection. Only a
                    ' detached member sets its own Modified flag.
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
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' This is Nothing until the pupil lookup has loaded. Reading it goes through
                ' PupilID_PupilLK, which starts that load.
                Return PupilID_PupilLK?.DisplayName
            End If

        End Get
    End Property

    <Tortenix.Core.VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing lookup gives Nothing, which becomes 0 for an Integer return.
                Return PupilID_PupilLK?.PupilNo
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_PupilNo", s) Then
            Else
                s = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
            End If
            Return s
        End Get
    End Property

#Region " PupilID_PupilNo_Visible "

    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Nothing here means 0. A pupil number of 0, or one read before the
                        ' lookup has loaded, hides the field in Display mode.
                        If PupilID_PupilNo = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

    <Tortenix.Core.VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return PupilID_PupilLK?.LastName
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_LastName", s) Then
            Else
                s = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return s
        End Get
    End Property

#Region " PupilID_LastName_Visible "

    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Nothing and "" compare equal, so an empty last name, or one not yet
                        ' loaded, hides the field in Display mode.
                        If PupilID_LastName = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    <Tortenix.Core.VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DietaryNeeds Value)"
            Else
                Return PupilID_PupilLK?.DietaryNeeds
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_DietaryNeeds", s) Then
            Else
                s = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            End If
            Return s
        End Get
    End Property

#Region " PupilID_DietaryNeeds_Visible "

    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If PupilID_DietaryNeeds = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    <Tortenix.Core.VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MedicalNotes Value)"
            Else
                Return PupilID_PupilLK?.MedicalNotes
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_MedicalNotes", s) Then
            Else
                s = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If
            Return s
        End Get
    End Property

#Region " PupilID_MedicalNotes_Visible "

    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If PupilID_MedicalNotes = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    <Tortenix.Core.VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MedicalInformationXML Value)"
            Else
                Return PupilID_PupilLK?.MedicalInformationXML
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim Str As String = ""
            If UserGetFormattedValue("PupilID_MedicalInformationXML", Str) Then
            Else
                ' Only the formatted text goes through FormatXMLContent.
                ' PupilID_MedicalInformationXML keeps the raw string.
                Str = Tortenix.Core.CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            End If
            Return Str
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_MedicalInformationXML", s) Then
            Else
                s = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            End If
            Return s
        End Get
    End Property

#Region " PupilID_MedicalInformationXML_Visible "

    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' The empty check uses the raw XML, not the formatted text.
                        If PupilID_MedicalInformationXML = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    <Tortenix.Core.VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(UPID Value)"
            Else
                Return PupilID_PupilLK?.UPID
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_UPID", s) Then
            Else
                s = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("UPID", "UPID")
            End If
            Return s
        End Get
    End Property

#Region " PupilID_UPID_Visible "

    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If PupilID_UPID = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    <Tortenix.Core.VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property PupilID_SEN As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SEN Value)"
            Else
                Return PupilID_PupilLK?.SEN
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_SEN_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_SEN", s) Then
            Else
                s = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("SEN", "SEN")
            End If
            Return s
        End Get
    End Property

#Region " PupilID_SEN_Visible "

    Public ReadOnly Property PupilID_SEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If PupilID_SEN = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    <Tortenix.Core.VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Nothing becomes False for a Boolean, so design mode shows False.
                Return Nothing
            Else
                ' A missing lookup gives False, which cannot be told apart from a stored
                ' False.
                Return PupilID_PupilLK?.LookedAfterChild
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_LookedAfterChild", s) Then
            Else
                s = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If
            Return s
        End Get
    End Property

#Region " PupilID_LookedAfterChild_Visible "

    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                    End If
                    ' As with other Boolean fields, Default shows this field even in Display
                    ' mode.
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    <Tortenix.Core.VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return PupilID_PupilLK?.Adult
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_Adult", s) Then
            Else
                s = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Adult", "Adult")
            End If
            Return s
        End Get
    End Property

#Region " PupilID_Adult_Visible "

    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                    End If
                    ' As with other Boolean fields, Default shows this field even in Display
                    ' mode.
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    <Tortenix.Core.VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisabilityNote Value)"
            Else
                Return PupilID_PupilLK?.DisabilityNote
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_DisabilityNote", s) Then
            Else
                s = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            End If
            Return s
        End Get
    End Property

#Region " PupilID_DisabilityNote_Visible "

    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If PupilID_DisabilityNote = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    <Tortenix.Core.VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Guid? keeps a missing lookup as Nothing rather than turning it into a value.
                Return PupilID_PupilLK?.Disability1
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_Disability1", s) Then
            Else
                s = Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            End If
            Return s
        End Get
    End Property

#End Region

#End Region

End Class
