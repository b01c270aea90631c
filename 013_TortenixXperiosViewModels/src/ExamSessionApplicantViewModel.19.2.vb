Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "ExamSessionGrade Properties"
    <VSEditor("tblExamSessionGrade", "ExamBoardGrade")>
    Public ReadOnly Property ExamSessionGrade_ExamBoardGrade As Guid
        Get
            ' In design mode, fixed sample values are returned so the designer never reads the
            ' lookup objects.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ExamSessionGrade_ExamSessionGradeLK?.ExamBoardGrade
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ExamBoardGrade_Label As String
        Get
            Dim ReturnValue As String = ""
            ' A False return means no user override exists. The language string keyed
            ' "ExamBoardGrade" is then used, with the English text as its default.
            If Me.UserGetLabelDsc("ExamSessionGrade_ExamBoardGrade", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ExamBoardGrade_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade_ExamBoardGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired
                    ' CheckRequired shows this field unconditionally, since no emptiness test is
                    ' applied to a Guid here.
                    Return True
            End Select
            ' Any enum value not listed above hides the field.
            Return False
        End Get
    End Property

    <VSEditor("tblExamSessionGrade", "Cost")>
    Public ReadOnly Property ExamSessionGrade_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ExamSessionGrade_ExamSessionGradeLK?.Cost
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_Cost_Formatted As String
        Get
            Dim ReturnValue As String = ""
            ' A False return means no user formatting was supplied, so the culture currency format
            ' below applies.
            If Me.UserGetFormattedValue("ExamSessionGrade_Cost", ReturnValue) = False Then
                ' With no format provider, {0:c} uses the thread's CurrentCulture. For example,
                ' 12.5 gives "£12.50" under en-GB and "$12.50" under en-US.
                ReturnValue = String.Format("{0:c}", ExamSessionGrade_Cost)
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_Cost_Label As String
        Get
            Dim ReturnValue As String = ""
            If Me.UserGetLabelDsc("ExamSessionGrade_Cost", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only View mode hides a zero cost; in every other mode a zero cost still
                        ' shows.
                        If ExamSessionGrade_Cost = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblExamSessionGrade", "OfferAccompanist")>
    Public ReadOnly Property ExamSessionGrade_OfferAccompanist As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ExamSessionGrade_ExamSessionGradeLK?.OfferAccompanist
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_OfferAccompanist_Label As String
        Get
            Dim ReturnValue As String = ""
            If Me.UserGetLabelDsc("ExamSessionGrade_OfferAccompanist", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("OfferAccompanist", "Offer Accompanist")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_OfferAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade_OfferAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired
                    ' A Boolean has no empty state, so CheckRequired always shows it.
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblExamSessionGrade", "AccompanistCost")>
    Public ReadOnly Property ExamSessionGrade_AccompanistCost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ExamSessionGrade_ExamSessionGradeLK?.AccompanistCost
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_AccompanistCost_Formatted As String
        Get
            Dim ReturnValue As String = ""
            If Me.UserGetFormattedValue("ExamSessionGrade_AccompanistCost", ReturnValue) = False Then
                ReturnValue = String.Format("{0:c}", ExamSessionGrade_AccompanistCost)
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_AccompanistCost_Label As String
        Get
            Dim ReturnValue As String = ""
            If Me.UserGetLabelDsc("ExamSessionGrade_AccompanistCost", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("AccompanistCost", "Accompanist Cost")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_AccompanistCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade_AccompanistCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' This is hidden at zero regardless of ExamSessionGrade_OfferAccompanist;
                        ' the two visibilities are decided independently.
                        If ExamSessionGrade_AccompanistCost = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
    Public ReadOnly Property ExamSessionGrade_ExamBoardGradeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ExamBoardGradeDsc Value)"
            Return ExamSessionGrade_ExamSessionGradeLK?.ExamBoardGradeDsc
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ExamBoardGradeDsc_Label As String
        Get
            Dim ReturnValue As String = ""
            If Me.UserGetLabelDsc("ExamSessionGrade_ExamBoardGradeDsc", ReturnValue) = False Then
                ' This key differs from the ExamBoardGrade label, but its default English text is
                ' the same.
                ReturnValue = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ExamBoardGradeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade_ExamBoardGradeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = treats a Nothing string as equal to "", so a missing description
                        ' hides just as an empty one does.
                        If ExamSessionGrade_ExamBoardGradeDsc = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
    Public ReadOnly Property ExamSessionGrade_ExamBoardName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ExamBoardName Value)"
            Return ExamSessionGrade_ExamSessionGradeLK?.ExamBoardName
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ExamBoardName_Label As String
        Get
            Dim ReturnValue As String = ""
            If Me.UserGetLabelDsc("ExamSessionGrade_ExamBoardName", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("ExamBoardName", "Exam Board Name")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ExamBoardName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade_ExamBoardName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing name compares equal to "" here too, so it hides in View mode.
                        If ExamSessionGrade_ExamBoardName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "ExamSessionTimeSlot Properties"
    Public Async Function EnsureExamSessionTimeSlot_ExamSessionTimeSlotLKLoadedAsync() As Task
        Await m_ExamSessionTimeSlot_ExamSessionTimeSlotLK?.LoadAsync()
    End Function
    ''' <summary>
    ''' Cached lookup for the booked slot. Reading it may start a background load, and writing it
    ''' copies the slot ID back to ExamSessionTimeSlot.
    ''' </summary>
    Public Property ExamSessionTimeSlot_ExamSessionTimeSlotLK As LKExamSessionTimeSlotViewModel
        Get
            If Me.ExamSessionTimeSlot IsNot Nothing Then
                If m_ExamSessionTimeSlot_ExamSessionTimeSlotLK IsNot Nothing Then
                    If m_ExamSessionTimeSlot_ExamSessionTimeSlotLK.ID <> Me.ExamSessionTimeSlot Then
                        ' The load is started with Task.Run and not awaited, so this read returns
                        ' the instance held now, which may still be the previous slot. Callers
                        ' that need the loaded values should await
                        ' EnsureExamSessionTimeSlot_ExamSessionTimeSlotLKLoadedAsync themselves.
                        Task.Run(AddressOf EnsureExamSessionTimeSlot_ExamSessionTimeSlotLKLoadedAsync)
                    End If
                Else
                    ' Nothing is cached yet, so this read returns Nothing while the load is only
                    ' started.
                    Task.Run(AddressOf EnsureExamSessionTimeSlot_ExamSessionTimeSlotLKLoadedAsync)
                End If
            Else
                ' A cleared slot ID also drops the cached object, so a stale slot is not returned
                ' after the ID is removed.
                m_ExamSessionTimeSlot_ExamSessionTimeSlotLK = Nothing
            End If
            Return m_ExamSessionTimeSlot_ExamSessionTimeSlotLK
        End Get
        Set(value As LKExamSessionTimeSlotViewModel)
            ' Assigning Nothing only clears the cached object and leaves the ExamSessionTimeSlot
            ' ID as it was.
            m_ExamSessionTimeSlot_ExamSessionTimeSlotLK = value
            If m_ExamSessionTimeSlot_ExamSessionTimeSlotLK IsNot Nothing Then
                ' The Is Nothing test is needed because comparing a Nothing ID with <> yields
                ' Nothing, which If treats as False. Without it, a record with no slot yet would
                ' never take the new ID.
                If Me.ExamSessionTimeSlot <> m_ExamSessionTimeSlot_ExamSessionTimeSlotLK.ID OrElse Me.ExamSessionTimeSlot Is Nothing Then
                    Me.ExamSessionTimeSlot = m_ExamSessionTimeSlot_ExamSessionTimeSlotLK.ID
                    ' Modified is set only when the ID actually changes. An attached record flags
                    ' its parent collection rather than itself.
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.DisplayName
        End Get
    End Property
    <VSEditor("tblExamSessionTimeSlot", "ExamSession")>
    Public ReadOnly Property ExamSessionTimeSlot_ExamSession As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.ExamSession
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_ExamSession_Label As String
        Get
            Dim ReturnValue As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot_ExamSession", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblExamSessionTimeSlot", "SlotTime")>
    Public ReadOnly Property ExamSessionTimeSlot_SlotTime As Date
        Get
            If Bootstrapper.IsDesignMode Then Return #1/1/2000#
            Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.SlotTime
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_SlotTime_Formatted As String
        Get
            Dim ReturnValue As String = ""
            If Me.UserGetFormattedValue("ExamSessionTimeSlot_SlotTime", ReturnValue) = False Then
                ' This uses CurrentUICulture, unlike the cost fields, so month names follow the UI
                ' language. For example, 1 Jan 2000 gives "01-Jan-00" in English, and the time of
                ' day is dropped.
                ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSessionTimeSlot_SlotTime)
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_SlotTime_Label As String
        Get
            Dim ReturnValue As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot_SlotTime", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_SlotTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_SlotTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing for a Date is 1/1/0001 00:00, so only that default hides the
                        ' slot time in View mode. Any real date, midnight included, still shows.
                        If ExamSessionTimeSlot_SlotTime = Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' As a Byte, this value is limited to 0–255.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "AvailableSpaces")>
    Public ReadOnly Property ExamSessionTimeSlot_AvailableSpaces As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.AvailableSpaces
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_AvailableSpaces_Label As String
        Get
            Dim ReturnValue As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot_AvailableSpaces", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("AvailableSpaces", "Available Spaces")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_AvailableSpaces_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_AvailableSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' As a Byte, this value is limited to 0–255.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "AllocatedSpaces")>
    Public ReadOnly Property ExamSessionTimeSlot_AllocatedSpaces As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.AllocatedSpaces
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_AllocatedSpaces_Label As String
        Get
            Dim ReturnValue As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot_AllocatedSpaces", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("AllocatedSpaces", "Allocated Spaces")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_AllocatedSpaces_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_AllocatedSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblExamSessionTimeSlot", "Duration")>
    Public ReadOnly Property ExamSessionTimeSlot_Duration As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.Duration
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_Duration_Label As String
        Get
            Dim ReturnValue As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot_Duration", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing for an Integer is 0, so a zero duration hides in View mode.
                        If ExamSessionTimeSlot_Duration = Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblExamSessionTimeSlot", "ExamSessionApplicant")>
    Public ReadOnly Property ExamSessionTimeSlot_ExamSessionApplicant As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.ExamSessionApplicant
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_ExamSessionApplicant_Label As String
        Get
            Dim ReturnValue As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot_ExamSessionApplicant", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_ExamSessionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_ExamSessionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' This is the only Guid? field here, so having no applicant is a real
                        ' missing value and hides the field in View mode.
                        If ExamSessionTimeSlot_ExamSessionApplicant Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "InterestSource Properties"
    ''' <summary>
    ''' Resolution order is the parent InterestSourceViewModel's own lookup, then the parent
    ''' collection's list, then this record's own list. A Nothing InterestSource always gives
    ''' Nothing.
    ''' </summary>
    Public Overloads Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
        Get
            If Me.InterestSource IsNot Nothing Then
                ' GetType Is requires an exact type match, so a subclass of
                ' InterestSourceViewModel falls through to the list search. Under that parent, the
                ' parent's lookup is returned without comparing IDs.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(InterestSourceViewModel) Then
                    Return CType(Me.ParentCollection.ParentUpdateableViewModel, InterestSourceViewModel).LKInterestSourceViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.InterestSourceLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso InterestSourceLK Is Nothing Then
                    Return Nothing
                Else
                    If m_InterestSource_InterestSourceLK IsNot Nothing Then
                        ' A cached entry whose ID no longer matches is dropped, so a changed
                        ' InterestSource cannot return the previous source when the search below
                        ' finds nothing.
                        If m_InterestSource_InterestSourceLK.ID <> Me.InterestSource Then
                            m_InterestSource_InterestSourceLK = Nothing
                        End If
                    End If
                    If ParentCollection IsNot Nothing Then
                        For Each Iteml In ParentCollection.InterestSourceLK
                            ' The first match wins, so a duplicate ID later in the list is never
                            ' used. If nothing matches, the result is the cached entry when it
                            ' already had this ID, otherwise Nothing.
                            If Iteml.ID = Me.InterestSource Then
                                m_InterestSource_InterestSourceLK = Iteml
                                Exit For
                            End If
                        Next
                    Else
                        For Each Iteml In InterestSourceLK
                            If Iteml.ID = Me.InterestSource Then
                                m_InterestSource_InterestSourceLK = Iteml
                                Exit For
                            End If
                        Next
                    End If
                    Return m_InterestSource_InterestSourceLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKInterestSourceViewModel)
            ' As with the slot setter, Nothing clears only the cache and leaves InterestSource
            ' unchanged.
            m_InterestSource_InterestSourceLK = value
            If m_InterestSource_InterestSourceLK IsNot Nothing Then
                ' As in the slot setter, <> against a Nothing InterestSource yields Nothing, so
                ' the explicit Is Nothing test is what lets the first assignment through.
                If Me.InterestSource <> m_InterestSource_InterestSourceLK.ID OrElse Me.InterestSource Is Nothing Then
                    Me.InterestSource = m_InterestSource_InterestSourceLK.ID
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property InterestSource_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return InterestSource_InterestSourceLK?.DisplayName
        End Get
    End Property
    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
    Public ReadOnly Property InterestSource_InterestSourceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(InterestSourceDsc Value)"
            Return InterestSource_InterestSourceLK?.InterestSourceDsc
        End Get
    End Property
    Public ReadOnly Property InterestSource_InterestSourceDsc_Label As String
        Get
            Dim ReturnValue As String = ""
            If Me.UserGetLabelDsc("InterestSource_InterestSourceDsc", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("InterestSourceDsc", "Interest Source")
            End If
            Return ReturnValue
        End Get
    End Property
#End Region

End Class
