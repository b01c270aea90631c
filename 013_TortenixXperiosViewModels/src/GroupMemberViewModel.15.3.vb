' Exposes read-only display members for two related applicant records on a group member: fields
' read through AuditionApplicant_AuditionApplicantLK, and fields read through an invite record
' that is loaded on demand. Each field comes as a value property, a _Label caption and a _Visible
' flag, and money fields add a _Formatted string. Labels, formatting and visibility first ask a
' per-field user hook keyed by the property name, and only then fall back to built-in defaults.
' The invite record is cached in a field guarded by a one-slot semaphore. Reading it starts a
' background load when the cache is missing or stale and returns whatever is cached at once, while
' assigning it writes the record's ID back into InviteAuditionApplicant and marks the change.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

    ''' <summary>
    ''' Caption for the audition description. A caption supplied through UserGetLabelDsc under the
    ''' key AuditionApplicant_AuditionDsc wins. Otherwise the language lookup runs with the key
    ''' AuditionDsc and the literal caption Audition. Every _Label property below follows these same
    ''' two steps with its own keys.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_AuditionDsc_Label As String
        Get
            ' Starts empty and is returned only when the hook reports True, so a hook that reports
            ' True without writing to it yields an empty caption.
            Dim strReply = ""
            If UserGetLabelDsc("AuditionApplicant_AuditionDsc", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
        End Get
    End Property

    ''' <summary>
    ''' UserCodeCheckVisibility gives a three-way override. NotVisible and Visible are final, while
    ''' Automatic defers to the built-in rule, which hides the field only in ViewMode when the
    ''' description is empty. Example: Automatic in ViewMode with description "" gives False, and
    ''' the same record in any other view mode gives True.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_AuditionDsc_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("AuditionApplicant_AuditionDsc")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                    ' VB's string = treats Nothing as equal to "", so a description that is
                    ' Nothing hides the field just as an empty one does.
                    If AuditionApplicant_AuditionDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If

            ' Reached only when the hook returns none of the three values tested above, and such a
            ' value hides the field.
            Return False
        End Get
    End Property

    <VSEditor("tblAudition", "ServiceType")>
    Public ReadOnly Property AuditionApplicant_ServiceType As Guid
        Get
            ' In design mode no record is read, and a fixed empty Guid is returned instead.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

            ' The ?. operator stops at a Nothing lookup record instead of dereferencing it.
            Return AuditionApplicant_AuditionApplicantLK?.ServiceType
        End Get

    End Property

    Public ReadOnly Property AuditionApplicant_ServiceType_Label As String
        Get
            Dim strReply = ""
            If UserGetLabelDsc("AuditionApplicant_ServiceType", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property

    ''' <summary>
    ''' Unlike the description fields, Automatic has no emptiness test here, so the service type
    ''' stays visible in every view mode.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ServiceType_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("AuditionApplicant_ServiceType")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                Return True
            End If

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc As String
        Get
            ' Design-mode placeholder text, returned before any record is touched.
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"

            Return AuditionApplicant_AuditionApplicantLK?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc_Label As String
        Get
            Dim strReply = ""
            If UserGetLabelDsc("AuditionApplicant_ServiceTypeDsc", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the audition description: in ViewMode under Automatic, an empty or Nothing
    ''' service type description hides the field.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("AuditionApplicant_ServiceTypeDsc")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                    If AuditionApplicant_ServiceTypeDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory As Byte
        Get
            ' Design mode returns the fixed value 1 instead of reading a record.
            If Bootstrapper.IsDesignMode Then Return 1

            Return AuditionApplicant_AuditionApplicantLK?.ServiceTypeCategory
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory_Label As String
        Get
            Dim strReply = ""
            If UserGetLabelDsc("AuditionApplicant_ServiceTypeCategory", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
        End Get
    End Property

    ''' <summary>
    ''' Automatic always shows the category, whatever the view mode.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("AuditionApplicant_ServiceTypeCategory")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                Return True
            End If

            Return False
        End Get
    End Property

    <VSEditor("tblAudition", "AcademicYear")>
    Public ReadOnly Property AuditionApplicant_AcademicYear As Guid
        Get
            ' Design mode returns an empty Guid without reading the lookup record.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

            Return AuditionApplicant_AuditionApplicantLK?.AcademicYear
        End Get

    End Property

    Public ReadOnly Property AuditionApplicant_AcademicYear_Label As String
        Get
            Dim strReply = ""
            If UserGetLabelDsc("AuditionApplicant_AcademicYear", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
        End Get
    End Property

    ''' <summary>
    ''' No emptiness test applies under Automatic, so only an explicit NotVisible, or an unhandled
    ''' hook value, hides the academic year.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_AcademicYear_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("AuditionApplicant_AcademicYear")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                Return True
            End If

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property AuditionApplicant_FirstName As String
        Get
            ' Design-mode placeholder for the first name.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"

            Return AuditionApplicant_AuditionApplicantLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FirstName_Label As String
        Get
            Dim strReply = ""
            If UserGetLabelDsc("AuditionApplicant_FirstName", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property

    ''' <summary>
    ''' Applies the ViewMode rule to the first name: under Automatic a blank or Nothing name is
    ''' hidden in ViewMode and shown in every other mode.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_FirstName_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("AuditionApplicant_FirstName")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                    If AuditionApplicant_FirstName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Last name read from the same lookup record as the first name, with the same 30-character
    ''' limit.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property AuditionApplicant_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"

            Return AuditionApplicant_AuditionApplicantLK?.LastName
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LastName_Label As String
        Get
            Dim strReply = ""
            If UserGetLabelDsc("AuditionApplicant_LastName", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the first name. Example: Automatic, ViewMode and LastName Nothing gives False,
    ''' because Nothing compares equal to "".
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_LastName_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("AuditionApplicant_LastName")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                    If AuditionApplicant_LastName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication As Boolean
        Get
            ' Design mode shows the flag as False.
            If Bootstrapper.IsDesignMode Then Return False

            Return AuditionApplicant_AuditionApplicantLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Label As String
        Get
            Dim strReply = ""
            If UserGetLabelDsc("AuditionApplicant_BlockAllCommunication", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so Automatic shows this flag in every view mode, including
    ''' when it is False.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("AuditionApplicant_BlockAllCommunication")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                Return True
            End If

            Return False
        End Get
    End Property

    <VSEditor("", "TransValue")>
    Public ReadOnly Property AuditionApplicant_TransValue As Decimal
        Get
            ' Design mode returns 1 so the formatted and visibility members have a non-zero amount
            ' to work with.
            If Bootstrapper.IsDesignMode Then Return 1

            Return AuditionApplicant_AuditionApplicantLK?.TransValue
        End Get
    End Property

    ''' <summary>
    ''' Display text for TransValue. An override from UserGetFormattedValue wins, otherwise the
    ''' {0:c} currency format of the current culture applies. Example: 1234.5 under en-US culture
    ''' gives $1,234.50.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_TransValue_Formatted As String
        Get
            Dim strReply = ""
            If UserGetFormattedValue("AuditionApplicant_TransValue", strReply) Then Return strReply

            ' String.Format without a provider uses the current culture, so the symbol and
            ' separators change with the user's culture.
            Return String.Format("{0:c}", AuditionApplicant_TransValue)
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_TransValue_Label As String
        Get
            Dim strReply = ""
            If UserGetLabelDsc("AuditionApplicant_TransValue", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode under Automatic, zero counts as empty. A TransValue of 0 hides the field, while
    ''' 0.01 shows it.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_TransValue_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("AuditionApplicant_TransValue")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                    If AuditionApplicant_TransValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If

            Return False
        End Get
    End Property

    <VSEditor("", "PaidValue")>
    Public ReadOnly Property AuditionApplicant_PaidValue As Decimal
        Get
            ' Design-mode placeholder amount, matching TransValue.
            If Bootstrapper.IsDesignMode Then Return 1

            Return AuditionApplicant_AuditionApplicantLK?.PaidValue
        End Get
    End Property

    ''' <summary>
    ''' Same two steps as TransValue_Formatted. Example: a PaidValue of 0 with no override gives
    ''' $0.00 under en-US culture, even though the field is hidden in ViewMode.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_PaidValue_Formatted As String
        Get
            Dim strReply = ""
            If UserGetFormattedValue("AuditionApplicant_PaidValue", strReply) Then Return strReply

            Return String.Format("{0:c}", AuditionApplicant_PaidValue)
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_PaidValue_Label As String
        Get
            Dim strReply = ""
            If UserGetLabelDsc("AuditionApplicant_PaidValue", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
        End Get
    End Property

    ''' <summary>
    ''' Zero hides the paid amount in ViewMode under Automatic. Outside ViewMode it is shown at any
    ''' value, 0 included.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_PaidValue_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("AuditionApplicant_PaidValue")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                    If AuditionApplicant_PaidValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Loads the invited applicant's lookup record for the current InviteAuditionApplicant. It
    ''' returns without fetching when no ID is set or when the cached record already has that ID. Otherwise
    ''' it refills the cached instance in place and creates one only when none exists. Anyone
    ''' already holding that instance therefore sees the new data once FetchDataFromID completes.
    ''' </summary>
    Public Async Function EnsureInviteAuditionApplicant_AuditionApplicantLKLoadedAsync() As Task
        ' Only one load runs at a time. Further callers, such as tasks queued by repeated getter
        ' reads, wait here without blocking a thread.
        Await m_InviteAuditionApplicant_AuditionApplicantLKLock.WaitAsync()
        Try
            ' The cache counts as current only when its ID equals InviteAuditionApplicant. With no
            ' key, the lifted = yields Nothing, which If treats as False, so control reaches the
            ' HasValue check below.
            If m_InviteAuditionApplicant_AuditionApplicantLK IsNot Nothing AndAlso
                   m_InviteAuditionApplicant_AuditionApplicantLK.ID = InviteAuditionApplicant Then Return
            ' With no key there is nothing to fetch. The cached record is left untouched here, and
            ' it is the getter that clears it.
            If Not InviteAuditionApplicant.HasValue Then Return

            ' The new instance is stored in the field before its fetch completes, so a getter
            ' reading the field without the lock can return it while it is still unfilled.
            If m_InviteAuditionApplicant_AuditionApplicantLK Is Nothing Then m_InviteAuditionApplicant_AuditionApplicantLK = New LKAuditionApplicantViewModel()
            ' The fetch is awaited while the semaphore is held. A caller queued at WaitAsync
            ' therefore rechecks the ID only after this fetch ends, and returns early if the fetch
            ' left the record's ID equal to the key.
            Await m_InviteAuditionApplicant_AuditionApplicantLK.FetchDataFromID(InviteAuditionApplicant)
        Finally
            ' Releasing in Finally keeps a failed fetch from leaving the semaphore taken, which
            ' would make every later load wait forever.
            m_InviteAuditionApplicant_AuditionApplicantLKLock.Release()
        End Try
    End Function

    ''' <summary>
    ''' One-slot semaphore that serializes loads of the invite record.
    ''' </summary>
    Private ReadOnly m_InviteAuditionApplicant_AuditionApplicantLKLock As New System.Threading.SemaphoreSlim(1, 1)
    ''' <summary>
    ''' Shared cache for the invite record. The setter, the getter's clear step and the load method
    ''' all write it, and the getter reads it without taking the semaphore.
    ''' </summary>
    Private m_InviteAuditionApplicant_AuditionApplicantLK As LKAuditionApplicantViewModel = Nothing
    ''' <summary>
    ''' The getter never waits for data. It returns the cached record at once and, if that record is
    ''' missing or carries another ID, starts a background load. Example: the key changes from A to
    ''' B while the cache holds A. The first read returns the instance still holding A and queues a
    ''' load, and once the fetch finishes that same instance holds B's data.
    ''' </summary>
    Public Property InviteAuditionApplicant_AuditionApplicantLK As LKAuditionApplicantViewModel
        Get
            ' Clearing on read is what drops a stale record once the key is emptied, since the
            ' load method leaves the field alone when there is no key.
            If Not InviteAuditionApplicant.HasValue Then
                m_InviteAuditionApplicant_AuditionApplicantLK = Nothing
            Else
                ' Same staleness test the load method repeats under the lock. Checking here first
                ' avoids queueing a task when the cache is already current.
                If m_InviteAuditionApplicant_AuditionApplicantLK Is Nothing OrElse
                       m_InviteAuditionApplicant_AuditionApplicantLK.ID <> InviteAuditionApplicant Then
                    ' The task is not awaited, so this read returns without waiting for the fetch.
                    ' Each read made while the cache is stale queues one more task, and the lock
                    ' plus the ID recheck let the later ones return without fetching once the
                    ' first load has set a matching ID.
                    Task.Run(
                   Async Function() As Task
                       Await EnsureInviteAuditionApplicant_AuditionApplicantLKLoadedAsync()

                   End Function)
                End If

            End If

            ' While a load is pending, this may be Nothing or the record for the previous key.
            Return m_InviteAuditionApplicant_AuditionApplicantLK
        End Get
        Set
            ' Any value is stored, Nothing included. Assigning Nothing empties the cache but
            ' leaves InviteAuditionApplicant unchanged.
            m_InviteAuditionApplicant_AuditionApplicantLK = Value
            ' The Is Nothing test is needed because comparing an empty nullable key with <> gives
            ' Nothing, which If treats as False, so an empty key would otherwise never be filled.
            ' Example: with the key empty, assigning a record with ID X sets the key to X and
            ' flags a change. Assigning a record with ID X again changes nothing.
            If m_InviteAuditionApplicant_AuditionApplicantLK IsNot Nothing _
            AndAlso (InviteAuditionApplicant Is Nothing OrElse InviteAuditionApplicant <> m_InviteAuditionApplicant_AuditionApplicantLK.ID) Then
                ' Writing the key makes the cache current, so the next getter read starts no
                ' background load.
                InviteAuditionApplicant = m_InviteAuditionApplicant_AuditionApplicantLK.ID
                ' An attached row reports the change on its parent collection, and a detached one
                ' flags itself.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property InviteAuditionApplicant_DisplayName As String
        Get
            ' Design-mode placeholder shown in place of a name.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"

            ' Reading this goes through the invite property getter, so it can itself start a
            ' background load. It returns Nothing until a record is cached, and whenever
            ' InviteAuditionApplicant has no value.
            Return InviteAuditionApplicant_AuditionApplicantLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Audition")>
    Public ReadOnly Property InviteAuditionApplicant_Audition As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

            ' If substitutes Guid.Empty when no invite record is cached, so callers get a Guid and
            ' never Nothing.
            Return If(InviteAuditionApplicant_AuditionApplicantLK?.Audition, Guid.Empty)
        End Get

    End Property

    Public ReadOnly Property InviteAuditionApplicant_Audition_Label As String
        Get
            Dim strReply = ""
            If UserGetLabelDsc("InviteAuditionApplicant_Audition", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("Audition", "Audition")
        End Get
    End Property

    ''' <summary>
    ''' Automatic shows the audition in every view mode, even when it is Guid.Empty because the
    ''' record is not loaded yet.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Audition_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("InviteAuditionApplicant_Audition")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                Return True
            End If

            Return False
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "PupilID")>
    Public ReadOnly Property InviteAuditionApplicant_PupilID As Guid?
        Get
            ' Design mode returns an empty Guid rather than Nothing, so the nullable field still
            ' carries a value there.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

            ' Nothing both when the record has no PupilID and when no invite record is cached yet.
            Return InviteAuditionApplicant_AuditionApplicantLK?.PupilID
        End Get

    End Property

    Public ReadOnly Property InviteAuditionApplicant_PupilID_Label As String
        Get
            Dim strReply = ""
            If UserGetLabelDsc("InviteAuditionApplicant_PupilID", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
        End Get
    End Property

    ''' <summary>
    ''' Is Nothing tests the nullable directly. In ViewMode under Automatic, a missing PupilID hides
    ''' the field, including while the invite record is still loading.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_PupilID_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("InviteAuditionApplicant_PupilID")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                    If InviteAuditionApplicant_PupilID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If

            Return False
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "Debtor")>
    Public ReadOnly Property InviteAuditionApplicant_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

            ' Nothing when the record has no debtor or no record is cached.
            Return InviteAuditionApplicant_AuditionApplicantLK?.Debtor
        End Get

    End Property

    Public ReadOnly Property InviteAuditionApplicant_Debtor_Label As String
        Get
            Dim strReply = ""
            If UserGetLabelDsc("InviteAuditionApplicant_Debtor", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property

    ''' <summary>
    ''' Same nullable rule as PupilID: under Automatic an absent debtor is hidden in ViewMode and
    ''' shown in every other mode.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Debtor_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("InviteAuditionApplicant_Debtor")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                    If InviteAuditionApplicant_Debtor Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If

            Return False
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "Booker")>
    Public ReadOnly Property InviteAuditionApplicant_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

            ' Reads the booker through the same getter, so the first read for a new key may return
            ' Nothing while the load runs.
            Return InviteAuditionApplicant_AuditionApplicantLK?.Booker
        End Get

    End Property

    Public ReadOnly Property InviteAuditionApplicant_Booker_Label As String
        Get
            Dim strReply = ""
            If UserGetLabelDsc("InviteAuditionApplicant_Booker", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("Booker", "Booker")
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode under Automatic, Nothing hides the booker. Any Guid value, Guid.Empty included,
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Booker_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("InviteAuditionApplicant_Booker")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                    If InviteAuditionApplicant_Booker Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If

            Return False
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "InvoiceTransID")>
    Public ReadOnly Property InviteAuditionApplicant_InvoiceTransID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

            ' Nothing until a record with an invoice transaction is cached.
            Return InviteAuditionApplicant_AuditionApplicantLK?.InvoiceTransID
        End Get

    End Property

    Public ReadOnly Property InviteAuditionApplicant_InvoiceTransID_Label As String
        Get
            Dim strReply = ""
            If UserGetLabelDsc("InviteAuditionApplicant_InvoiceTransID", strReply) Then Return strReply

            Return XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
        End Get
    End Property

    ''' <summary>
    ''' Hides the invoice transaction in ViewMode under Automatic only when it is Nothing. Outside
    ''' ViewMode it is always shown unless the hook says NotVisible.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_InvoiceTransID_Visible As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("InviteAuditionApplicant_InvoiceTransID")
            If CheckVis = TortenixCoreEnums.CheckVisibilityEnum.NotVisible Then
                Return False
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Visible Then
                Return True
            ElseIf CheckVis = TortenixCoreEnums.CheckVisibilityEnum.Automatic Then
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                    If InviteAuditionApplicant_InvoiceTransID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If

            Return False
        End Get
    End Property
    <VSEditor("tblAuditionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property InviteAuditionApplicant_Status As String
        Get
            ' Design-mode placeholder of one character, matching the field's MaxLength of 1.
            If Bootstrapper.IsDesignMode Then Return "A"

            ' Nothing whenever no invite record is cached, so callers must handle a missing status
            ' as well as the stored one-character value.
            Return InviteAuditionApplicant_AuditionApplicantLK?.Status
        End Get
    End Property

End Class
