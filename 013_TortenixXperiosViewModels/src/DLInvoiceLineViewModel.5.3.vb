Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ClientServices

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' Linked tables load one at a time in this order, and a table whose proxy is Nothing is
    ''' skipped. The first reply with ReturnStatus False is returned as it is, and no later
    ''' table is loaded.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        If DLInvoiceLineProxy.ContactLedgerProxy IsNot Nothing Then
            Dim result As ServerReplyContext = Await Me.LoadLinkedTableAsync(ContactLedgerProxy, "ContactLedgerProxy", "tblContactLedger")
            If result.ReturnStatus = False Then
                Return result
            End If
        End If

        If DLInvoiceLineProxy.ClientProxy IsNot Nothing Then
            Dim result As ServerReplyContext = Await Me.LoadLinkedTableAsync(ClientProxy, "ClientProxy", "tblClient")
            If result.ReturnStatus = False Then
                Return result
            End If
        End If

        If DLInvoiceLineProxy.TuitorEventProxy IsNot Nothing Then
            Dim result As ServerReplyContext = Await Me.LoadLinkedTableAsync(TuitorEventProxy, "TuitorEventProxy", "tblTuitorEvent")
            If result.ReturnStatus = False Then
                Return result
            End If
        End If

        If DLInvoiceLineProxy.EmployeeProxy IsNot Nothing Then
            Dim result As ServerReplyContext = Await Me.LoadLinkedTableAsync(EmployeeProxy, "EmployeeProxy", "tblEmployee")
            If result.ReturnStatus = False Then
                Return result
            End If
        End If

        If DLInvoiceLineProxy.CourseProxy IsNot Nothing Then
            Dim result As ServerReplyContext = Await Me.LoadLinkedTableAsync(CourseProxy, "CourseProxy", "tblCourse")
            If result.ReturnStatus = False Then
                Return result
            End If
        End If

        If DLInvoiceLineProxy.ActivityTypeProxy IsNot Nothing Then
            Dim result As ServerReplyContext = Await Me.LoadLinkedTableAsync(ActivityTypeProxy, "ActivityTypeProxy", "tblActivityType")
            If result.ReturnStatus = False Then
                Return result
            End If
        End If
        If DLInvoiceLineProxy.ActivityRateProxy IsNot Nothing Then
            Dim result As ServerReplyContext = Await Me.LoadLinkedTableAsync(ActivityRateProxy, "ActivityRateProxy", "tblActivityRate")
            If result.ReturnStatus = False Then
                Return result
            End If
        End If
        ' Success is reported when every present table loaded, and also when none was present.
        Return New ServerReplyContext() With {.ReturnStatus = True}
    End Function
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim returnValue As ServerReplyContext
        ' The server reply is returned unchanged. Callers must check its ReturnStatus
        ' themselves.
        returnValue = Await XperiosDataStoreProxy.PostDLInvoiceLineProxyAsync(XperiosApplicationServices.GetSession, DLInvoiceLineProxy)
        Return returnValue
    End Function

    ''' <summary>
    ''' The parameter has the same name as the DLInvoiceLineProxy member. Inside this method the
    ''' name refers to the argument, not to this line's own proxy.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(DLInvoiceLineProxy As DLInvoiceLineProxy) As Task
        Await Me.UpdateLookupDataAsync(DLInvoiceLineProxy)
    End Function
    ''' <summary>
    ''' Each call replaces LKViewModel with a new, empty lookup model.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        LKViewModel = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = New LKDLInvoiceLineModel}
    End Sub
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Both path arrays hold three entries in the same order. ClientGroupProxy stands
        ' against InvoiceProxy and empty strings stand against the first two. Keep the arrays
        ' the same length when adding a path.
        Dim ownerParentPaths As String() = {"DLInvoiceLineProxy", "ContactLedgerProxy", "InvoiceProxy"}
        Dim setParentPaths As String() = {"", "", "ClientGroupProxy"}

        Dim ActivityRateProxy As ActivityRateProxy
        ActivityRateProxy = Await LoadLookupData(Of ActivityRateProxy, LKActivityRateProxy)(ownerParentPaths, setParentPaths)

        ' Callers get True whatever LoadLookupData returned.
        Return True
    End Function

    ''' <summary>
    ''' The getter resolves the lookup entry for ActivityRate. The setter writes the chosen
    ''' entry's ID back and marks a change only when the ID differs or was unset.
    ''' </summary>
    Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            If ActivityRate.HasValue Then
                ' A line shown under an ActivityRateViewModel parent returns that parent's own
                ' lookup, without matching it against ActivityRate. The cache below is
                ' bypassed on this path.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(ActivityRateViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, ActivityRateViewModel).LKActivityRateViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ActivityRateLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso ActivityRateLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached lookup is reused until ActivityRate changes, so repeated
                    ' binding reads skip the linear scan over the list.
                    If m_ActivityRate_ActivityRateLK Is Nothing OrElse m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
                        ' A line held in a collection searches the collection's shared list.
                        ' Only a standalone line uses its own ActivityRateLK.
                        If ParentCollection IsNot Nothing Then
                            For Each lookupItem As LKActivityRateViewModel In ParentCollection.ActivityRateLK
                                If lookupItem.ID = ActivityRate Then
                                    m_ActivityRate_ActivityRateLK = lookupItem
                                    Exit For
                                End If
                            Next
                        Else
                            For Each lookupItem As LKActivityRateViewModel In ActivityRateLK
                                If lookupItem.ID = ActivityRate Then
                                    m_ActivityRate_ActivityRateLK = lookupItem
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_ActivityRate_ActivityRateLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKActivityRateViewModel)
            ' Setting Nothing clears the cache but leaves ActivityRate and the modified flags
            ' untouched.
            m_ActivityRate_ActivityRateLK = value
            If m_ActivityRate_ActivityRateLK IsNot Nothing Then
                ' ActivityRate is nullable, so the <> comparison gives Nothing when it has no
                ' value. The Is Nothing term makes the condition true in that case, so an
                ' unset rate still takes the chosen ID. Or evaluates both sides, and both are
                ' cheap here.
                If ActivityRate <> m_ActivityRate_ActivityRateLK.ID Or ActivityRate Is Nothing Then
                    ActivityRate = m_ActivityRate_ActivityRateLK.ID
                    ' An attached line marks its parent collection as modified instead of
                    ' itself. Keep this split if the dirty tracking changes.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_DisplayName As String
        Get
            ' At design time no lookup exists, so a fixed placeholder is shown instead.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' The ?. operator yields Nothing when no lookup matched or none is loaded, so
                ' bindings get Nothing instead of an exception.
                Return ActivityRate_ActivityRateLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The description editor allows up to 500 characters.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            Else
                Return ActivityRate_ActivityRateLK?.ActivityRateDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
        Get
            Dim labelDsc As String = ""
            ' A user-defined label wins. Otherwise the language string is used, with "Activity
            ' Rate" as the default text passed to GetLanguageString.
            If Not UserGetLabelDsc("ActivityRate_ActivityRateDsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
        Get
            ' A user override of Visible or NotVisible is final. Default hides the field only
            ' in View mode when it has no value, and any other mode always shows it.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "". A missing lookup
                        ' or a Nothing description therefore hides the field in View mode, the
                        ' same as an empty text.
                        If ActivityRate_ActivityRateDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' A visibility result outside the three known values hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the one-letter codes mapped in
    ''' ActivityRate_ActivityRateType_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is a valid code, so the formatted preview shows
                ' Direct Tuition Charge instead of an empty string.
                Return "D"
            Else
                Return ActivityRate_ActivityRateLK?.ActivityRateType
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' A user formatter takes precedence. The built-in one-letter mapping below applies
            ' only when UserGetFormattedValue returns False.
            If Not Me.UserGetFormattedValue("ActivityRate_ActivityRateType", formattedValue) Then
                ' A missing type gives an empty string, not Nothing, so bound text is never
                ' Nothing.
                If ActivityRate_ActivityRateType Is Nothing Then
                    formattedValue = ""
                Else
                    Select Case ActivityRate_ActivityRateType
                        Case "D"
                            formattedValue = "Direct Tuition Charge"
                        Case "G"
                            formattedValue = "Group Membership Charge"
                        Case "H"
                            formattedValue = "Hire Charge"
                        Case "S"
                            formattedValue = "Indirect Tuition Charge"
                        Case "W"
                            formattedValue = "Workshop"
                        ' Unknown codes show as empty, not as the raw letter. Add a Case here
                        ' when a new type code is introduced.
                        Case Else
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateType", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with the description, a Nothing type equals "" here and hides the
                        ' field in View mode.
                        If ActivityRate_ActivityRateType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get
            ' Option-level visibility has no View mode or value check. Under Default, every
            ' type option stays shown.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the one-letter codes mapped in
    ''' ActivityRate_ActivityRateChargeBasis_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample H formats as Charge per Hour in the designer.
                Return "H"
            Else
                Return ActivityRate_ActivityRateLK?.ActivityRateChargeBasis
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not Me.UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", formattedValue) Then
                If ActivityRate_ActivityRateChargeBasis Is Nothing Then
                    formattedValue = ""
                Else
                    Select Case ActivityRate_ActivityRateChargeBasis
                        Case "H"
                            formattedValue = "Charge per Hour"
                        Case "M"
                            formattedValue = "Monthly"
                        Case "P"
                            formattedValue = "ProvisionRate"
                        Case "S"
                            formattedValue = "Charge per Session"
                        Case "T"
                            formattedValue = "Charge per Term"
                        Case "Y"
                            formattedValue = "Charge per Year/Provision"
                        Case Else
                            ' Unknown charge basis codes show as empty. New codes need a Case
                            ' here.
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing charge basis compares equal to "" and hides the field in
                        ' View mode.
                        If ActivityRate_ActivityRateChargeBasis = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The override key says HourlyRate while the matching code H formats as Charge per Hour. A
    ''' user override must use this exact key string, not the formatted text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_ProvisionRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key reads SessionRate for the code S, which formats as Charge per Session.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key reads TermRate for the code T, which formats as Charge per Term.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key reads YearRate for the code Y, which formats as Charge per Year/Provision.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the one-letter codes mapped in
    ''' ActivityRate_ActivityPlanType_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityPlanType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample C formats as Classroom Lesson in the designer.
                Return "C"
            Else
                Return ActivityRate_ActivityRateLK?.ActivityPlanType
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not Me.UserGetFormattedValue("ActivityRate_ActivityPlanType", formattedValue) Then
                If ActivityRate_ActivityPlanType Is Nothing Then
                    formattedValue = ""
                Else
                    Select Case ActivityRate_ActivityPlanType
                        Case "C"
                            formattedValue = "Classroom Lesson"
                        Case "F"
                            formattedValue = "First Period"
                        Case "G"
                            formattedValue = "Group Lesson"
                        Case "I"
                            formattedValue = "Individual Lesson"
                        Case "M"
                            formattedValue = "Misc"
                        Case "S"
                            formattedValue = "Shared Lesson"
                        Case "U"
                            formattedValue = "Undefined"
                        Case Else
                            ' Unknown plan type codes show as empty. New codes need a Case
                            ' here.
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityPlanType", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing plan type compares equal to "" and hides the field in View
                        ' mode.
                        If ActivityRate_ActivityPlanType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Plan type options follow the same rule as the other options: under Default, each option
    ''' is shown whatever the current value or mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
