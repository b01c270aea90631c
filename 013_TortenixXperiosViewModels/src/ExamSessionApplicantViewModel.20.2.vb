' Exposes read-only, lookup-backed fields of an exam session applicant: the attached form's
' archive flag and the pupil's display name and SEN value. Pupil fields read through a pupil
' lookup that is loaded lazily from PupilID. The getter of that lookup starts a background load
' and returns whatever is cached, so dependent values can be Nothing until loading finishes.
' Design mode returns placeholders without touching lookups.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class ExamSessionApplicantViewModel







    <VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Nothing converted to Boolean is False, so design mode and a missing form both
                ' report not archived.
                Return Nothing
            Else
                Dim LK = AdditionalInformationForm_TortenixFormLK
                If LK Is Nothing Then Return Nothing
                Return LK.Archive
            End If
        End Get
    End Property

    Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        ' PupilID is passed as a lambda, so LoadAttachedItem reads the ID when it evaluates it
        ' rather than when this call starts.
        Await LoadAttachedItem(m_PupilID_PupilLK, Function() PupilID)
    End Function

    Public Property PupilID_PupilLK() As LKPupilViewModel
        Get
            If PupilID Is Nothing Then
                m_PupilID_PupilLK = Nothing
            Else
                ' Reloads when nothing is cached or the cache is stale, e.g. cached ID 5 with
                ' PupilID 7; this call still returns the ID-5 lookup.
                If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID Then
                    ' The load is not awaited, so the getter returns at once.
                    Task.Run(Async Function()
                                 Await EnsurePupilID_PupilLKLoadedAsync()
                             End Function)
                End If
            End If
            Return m_PupilID_PupilLK
        End Get
        Set(ByVal value As LKPupilViewModel)
            m_PupilID_PupilLK = value
            If m_PupilID_PupilLK IsNot Nothing Then
                ' A nullable comparison against Nothing yields Nothing rather than True, hence the
                ' explicit Is Nothing test; only a real change updates PupilID and sets a modified
                ' flag.
                If PupilID <> m_PupilID_PupilLK.ID OrElse PupilID Is Nothing Then
                    PupilID = m_PupilID_PupilLK.ID
                    ' Attached items flag their parent collection instead of themselves.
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
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then Return Nothing
                Return LK.DisplayName
            End If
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
                Return LK.SEND
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Label() As String
        Get
            Dim label = ""
            ' When no user label is supplied, falls back to the language string, defaulting to
            ' "SEN".
            If UserGetLabelDsc("PupilID_SEN", label) = False Then
                Return XperiosLanguage.GetLanguageString("SEN", "SEN")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Visible As Boolean
        Get
            ' With no Case Else, any other result returns False.
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleInViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing = "" is True in VB, so in view mode SEN is also hidden while the
                        ' lookup is missing or still loading.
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



















End Class
