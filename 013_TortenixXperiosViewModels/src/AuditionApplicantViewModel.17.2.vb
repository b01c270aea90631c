Imports Tortenix.Xperios.Shared.ViewModels

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "Methods"





#End Region

#Region "Methods & Functions for correct Access of Stuffs (readOnly, Invisible, (...)"

#Region "InvoiceTransID"

    ''' <summary>
    ''' Each field below comes as a value, a label and a visibility rule, all keyed by the same
    ''' field name given to the user-setting lookups. Renaming a field means changing those key
    ''' strings too.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_EventInvoice_Visible As Boolean
        Get
            ' OnlyForCertainServices counts as visible for this invoice type. Only False and
            ' unrecognised results hide it.
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_EventInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    Return True
                ' Values outside the three known results fall through to hidden, so a new enum
                ' member stays invisible until it is handled.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            ' As with the other invoice types, OnlyForCertainServices and True both show the
            ' entry, and any other result hides it.
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_StudyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ExamSessionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_TermlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-only, so the payment schedule cannot be changed through this row. It mirrors the linked
    ''' invoice.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaymentSchedule")>
    Public ReadOnly Property InvoiceTransID_PaymentSchedule As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a placeholder so designers can render without loading the linked
            ' invoice.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' If the linked invoice is not loaded, the null-conditional access yields Nothing
                ' instead of throwing.
                Return InvoiceTransID_DLInvoiceLK?.PaymentSchedule
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Label() As String
        Get
            Dim _res As String = ""
            ' A label found in user settings for this field key takes precedence. Only when none
            ' is found is the language lookup used.
            If Not UserGetLabelDsc("InvoiceTransID_PaymentSchedule", _res) Then
                _res = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return _res
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    ' OnlyForCertainServices hides the payment schedule while editing if the
                    ' invoice has none. Outside editing mode the field is always shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditingMode Then
                        If Not InvoiceTransID_PaymentSchedule.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "CreatedBy")>
    Public ReadOnly Property InvoiceTransID_CreatedBy As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return InvoiceTransID_DLInvoiceLK?.CreatedBy
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_CreatedBy_Label() As String
        Get
            Dim _res As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_CreatedBy", _res) Then
                _res = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return _res
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_CreatedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    ' Both branches return True, so OnlyForCertainServices shows the field in
                    ' every view mode, the same as True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditingMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>
    Public ReadOnly Property InvoiceTransID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The bracketed text is a visible design-time placeholder only. At run time the
                ' value comes from the linked invoice, or Nothing when that invoice is not loaded.
                Return "(Tags Value)"
            Else
                Return InvoiceTransID_DLInvoiceLK?.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Tags_Label() As String
        Get
            Dim _res As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Tags", _res) Then
                _res = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return _res
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditingMode Then
                        ' While editing, an empty tag text hides the field under
                        ' OnlyForCertainServices. In other view modes it stays visible.
                        If InvoiceTransID_Tags = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "InterestSource"

    Private m_InterestSource_InterestSourceLK As LKInterestSourceViewModel
    Public Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
        Get
            ' Without an InterestSource ID there is nothing to resolve, so no lookup list is
            ' consulted.
            If Not InterestSource.HasValue Then
                Return Nothing
            Else
                ' The parent is a view model of exactly InterestSourceViewModel, compared with Is
                ' on GetType so derived types do not match. In that case its lookup is returned
                ' directly, with no ID match and no use of the cache.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(InterestSourceViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, InterestSourceViewModel).LKInterestSourceViewModel
                Else
                    ' Checking the lists here lets a missing lookup list give Nothing instead of
                    ' failing in the For Each below.
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.InterestSourceLK Is Nothing Then Return Nothing
                    If ParentCollection Is Nothing AndAlso InterestSourceLK Is Nothing Then Return Nothing

                    ' The cache is reused while its ID still equals InterestSource. The list is
                    ' scanned again only after the ID changed or before the first lookup. OrElse
                    ' keeps .ID from being read on Nothing.
                    If m_InterestSource_InterestSourceLK Is Nothing OrElse
                       m_InterestSource_InterestSourceLK.ID <> InterestSource Then

                        ' Rows inside a collection read the lookup list shared by that collection.
                        ' A standalone row uses its own list. The first matching ID wins.
                        If ParentCollection IsNot Nothing Then
                            For Each loopLKViewModel In ParentCollection.InterestSourceLK
                                If loopLKViewModel.ID = InterestSource Then
                                    m_InterestSource_InterestSourceLK = loopLKViewModel
                                    Exit For
                                End If
                            Next
                        Else
                            For Each loopLKViewModel In InterestSourceLK
                                If loopLKViewModel.ID = InterestSource Then
                                    m_InterestSource_InterestSourceLK = loopLKViewModel
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    Return m_InterestSource_InterestSourceLK
                End If
            End If
        End Get

        Set(value As LKInterestSourceViewModel)
            ' The cache is set first, so the getter returns this instance while its ID equals
            ' InterestSource. Assigning Nothing only clears the cache and leaves the
            ' InterestSource ID unchanged.
            m_InterestSource_InterestSourceLK = value

            ' The explicit Is Nothing test is required. When InterestSource is Nothing, "<>" on a
            ' nullable yields Nothing, which If treats as False, so a first assignment would
            ' otherwise never copy the ID.
            If m_InterestSource_InterestSourceLK IsNot Nothing AndAlso
               (InterestSource <> m_InterestSource_InterestSourceLK.ID OrElse
                InterestSource Is Nothing) Then
                InterestSource = m_InterestSource_InterestSourceLK.ID

                ' The modified flag goes to the owning collection when the row is attached,
                ' otherwise to this row. It is raised only when the stored ID actually changes.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property InterestSource_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' At design time a fixed display text is shown instead of resolving the lookup.
                Return "(DisplayName)"
            Else
                ' This is Nothing when no interest source ID is set or no matching lookup is
                ' found.
                Return InterestSource_InterestSourceLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
    Public ReadOnly Property InterestSource_InterestSourceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InterestSourceDsc Value)"
            Else
                Return InterestSource_InterestSourceLK?.InterestSourceDsc
            End If
        End Get
    End Property

    Public ReadOnly Property InterestSource_InterestSourceDsc_Label() As String
        Get
            Dim _res As String = ""
            If Not UserGetLabelDsc("InterestSource_InterestSourceDsc", _res) Then
                _res = XperiosLanguage.GetLanguageString("InterestSourceDsc", "Interest Source")
            End If
            Return _res
        End Get
    End Property

    Public ReadOnly Property InterestSource_InterestSourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditingMode Then
                        ' In editing mode an empty description hides the field. Any other view
                        ' mode shows it.
                        If InterestSource_InterestSourceDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblInterestSource", "Archive")>
    Public ReadOnly Property InterestSource_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return InterestSource_InterestSourceLK?.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property InterestSource_Archive_Label() As String
        Get
            Dim _res As String = ""
            If Not UserGetLabelDsc("InterestSource_Archive", _res) Then
                _res = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return _res
        End Get
    End Property

    Public ReadOnly Property InterestSource_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    ' Either view mode yields True here, so OnlyForCertainServices behaves like
                    ' True for Archive.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditingMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "LeaveReason"

    Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
    Public Property LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
        Get
            ' With no LeaveReason ID, no lookup list is consulted and the result is Nothing.
            If Not LeaveReason.HasValue Then
                Return Nothing
            Else
                ' This uses the same exact-type test as the interest source. When the parent is a
                ' LeaveReasonViewModel, its lookup is returned without matching LeaveReason or
                ' touching the cache.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(LeaveReasonViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel
                Else
                    ' A missing LeaveReasonLK list returns Nothing here, before either loop runs
                    ' over it.
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.LeaveReasonLK Is Nothing Then Return Nothing
                    If ParentCollection Is Nothing AndAlso LeaveReasonLK Is Nothing Then Return Nothing

                    ' The cached lookup is reused while its ID matches LeaveReason. A new scan
                    ' happens only when the ID differs or nothing is cached yet.
                    If m_LeaveReason_LeaveReasonLK Is Nothing OrElse
                       m_LeaveReason_LeaveReasonLK.ID <> LeaveReason Then

                        ' A collection member searches the collection's list and a standalone row
                        ' searches its own. The scan stops at the first matching ID.
                        If ParentCollection IsNot Nothing Then
                            For Each loopLKViewModel In ParentCollection.LeaveReasonLK
                                If loopLKViewModel.ID = LeaveReason Then
                                    m_LeaveReason_LeaveReasonLK = loopLKViewModel
                                    Exit For
                                End If
                            Next
                        Else
                            For Each loopLKViewModel In LeaveReasonLK
                                If loopLKViewModel.ID = LeaveReason Then
                                    m_LeaveReason_LeaveReasonLK = loopLKViewModel
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    Return m_LeaveReason_LeaveReasonLK
                End If
            End If
        End Get

        Set(value As LKLeaveReasonViewModel)
            ' Assigning Nothing clears only the cached lookup. LeaveReason keeps its current ID,
            ' and no modified flag is raised.
            m_LeaveReason_LeaveReasonLK = value

            ' Keep the "Is Nothing" test for the same reason as for the interest source. A "<>"
            ' against a Nothing LeaveReason yields Nothing, which is falsy, and the first pick
            ' would be ignored.
            If m_LeaveReason_LeaveReasonLK IsNot Nothing AndAlso
               (LeaveReason <> m_LeaveReason_LeaveReasonLK.ID OrElse
                LeaveReason Is Nothing) Then
                LeaveReason = m_LeaveReason_LeaveReasonLK.ID

                ' The change is flagged on the collection while the row is attached and on the row
                ' itself otherwise. Re-selecting the same ID flags nothing.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LeaveReason_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' The display name is Nothing whenever LeaveReason_LeaveReasonLK resolves to
                ' Nothing.
                Return LeaveReason_LeaveReasonLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
    Public ReadOnly Property LeaveReason_LeaveReasonDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonDsc Value)"
            Else
                Return LeaveReason_LeaveReasonLK?.LeaveReasonDsc
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label() As String
        Get
            Dim _res As String = ""
            If Not UserGetLabelDsc("LeaveReason_LeaveReasonDsc", _res) Then
                _res = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
            End If
            Return _res
        End Get
    End Property

    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditingMode Then
                        ' Editing mode hides an empty leave reason description. Other modes show
                        ' it regardless.
                        If LeaveReason_LeaveReasonDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLeaveReason", "ApplyToTuition")>
    Public ReadOnly Property LeaveReason_ApplyToTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToTuition
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToTuition_Label() As String
        Get
            Dim _res As String = ""
            If Not UserGetLabelDsc("LeaveReason_ApplyToTuition", _res) Then
                _res = XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
            End If
            Return _res
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    ' The view mode makes no difference: OnlyForCertainServices shows this flag in
                    ' every mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditingMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToGroupMemberships
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Label() As String
        Get
            Dim _res As String = ""
            If Not UserGetLabelDsc("LeaveReason_ApplyToGroupMemberships", _res) Then
                _res = XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
            End If
            Return _res
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToGroupMemberships")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditingMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLeaveReason", "ApplyToHires")>
    Public ReadOnly Property LeaveReason_ApplyToHires As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToHires
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToHires_Label() As String
        Get
            Dim _res As String = ""
            If Not UserGetLabelDsc("LeaveReason_ApplyToHires", _res) Then
                _res = XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
            End If
            Return _res
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToHires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToHires")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditingMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLeaveReason", "ApplyToEvents")>
    Public ReadOnly Property LeaveReason_ApplyToEvents As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToEvents
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToEvents_Label() As String
        Get
            Dim _res As String = ""
            If Not UserGetLabelDsc("LeaveReason_ApplyToEvents", _res) Then
                _res = XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
            End If
            Return _res
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToEvents_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditingMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLeaveReason", "ApplyToAuditions")>
    Public ReadOnly Property LeaveReason_ApplyToAuditions As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToAuditions
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToAuditions_Label() As String
        Get
            Dim _res As String = ""
            If Not UserGetLabelDsc("LeaveReason_ApplyToAuditions", _res) Then
                _res = XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
            End If
            Return _res
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToAuditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToAuditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyForCertainServices
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditingMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLeaveReason", "ApplyToExams")>
    Public ReadOnly Property LeaveReason_ApplyToExams As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToExams
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToExams_Label() As String
        Get
            Dim _res As String = ""
            If Not UserGetLabelDsc("LeaveReason_ApplyToExams", _res) Then
                _res = XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
            End If
            Return _res
        End Get
    End Property

#End Region

#End Region

End Class
