Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System
Imports System.ComponentModel
Imports System.Data.Common
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ViewModel
Imports System.Threading

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "Field Properties"

#Region "Deposit Invoice Line"

    ''' <summary>
    ''' DepositInvoiceTransID_AcademicYear LabelDsc
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_AcademicYear_Label As String
        Get
            Dim s = ""
            ' A user-defined label is returned through s when one exists. Otherwise the shared
            ' language lookup is used, with the English text as the fallback.
            If (UserGetLabelDsc("DepositInvoiceTransID_AcademicYear", s)) Then
                Return s
            End If

            ' The language key AcademicYear is shared with the event's academic year label, so
            ' translating it changes both labels.
            Return Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_AcademicYear Visible
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_AcademicYear_Visible As Boolean
        Get
            ' A per-user setting wins first: Hidden and Visible are final. Automatic falls
            ' through to the view-mode rule, which here shows the field in every mode. Any
            ' other enum value hides it.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_AcademicYearTerm
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYearTerm")>
    Public ReadOnly Property DepositInvoiceTransID_AcademicYearTerm As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim item = Me.DepositInvoiceTransID_DLInvoiceLK
            ' Because this property is nullable, a missing invoice gives a null value. The
            ' Edit-mode visibility rule relies on that to hide the field.
            If (item Is Nothing) Then Return Nothing

            Return item.AcademicYearTerm
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_AcademicYearTerm LabelDsc
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_AcademicYearTerm_Label As String
        Get
            Dim s = ""
            If (UserGetLabelDsc("DepositInvoiceTransID_AcademicYearTerm", s)) Then
                Return s
            End If

            Return Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_AcademicYearTerm Visible
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode, a null term hides the field, whether the invoice
                            ' is missing or the term is unset. Every other view mode shows it,
                            ' even when empty.
                            If Not Me.DepositInvoiceTransID_AcademicYearTerm.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_InvoiceType
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType As Byte
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' The designer value 1 falls on a mapped code, so the formatted text shows
                ' Yearly Invoice at design time.
                Return 1
            End If

            Dim item = Me.DepositInvoiceTransID_DLInvoiceLK
            ' Nothing becomes 0 for a Byte, so a missing invoice reads as type 0. The
            ' formatted text then shows it as an empty string through Case Else.
            If (item Is Nothing) Then Return Nothing

            Return item.InvoiceType
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_InvoiceType Formatted
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_Formatted As String
        Get
            'return value
            Dim s = ""
            ' A user-supplied formatted value replaces the built-in code-to-text mapping
            ' entirely.
            If (UserGetFormattedValue("DepositInvoiceTransID_InvoiceType", s)) Then
                Return s
            End If

            'method logic
            Select Case DepositInvoiceTransID_InvoiceType
                ' The codes are not contiguous (1, 2, 11, 12, 13 and 15), and any other value,
                ' including 0, gives an empty string. These texts are fixed English and do not
                ' go through the language lookup that the labels use.
                Case 1
                    Return "Yearly Invoice"
                Case 11
                    Return "Audition"
                Case 12
                    Return "Event"
                Case 13
                    Return "Study"
                Case 15
                    Return "Exams Sessions"
                Case 2
                    Return "Termly Invoice"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_InvoiceType LabelDsc
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_Label As String
        Get
            Dim s = ""
            If (UserGetLabelDsc("DepositInvoiceTransID_InvoiceType", s)) Then
                Return s
            End If

            Return Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_InvoiceType Visible
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' These per-type flags never read the invoice's actual InvoiceType. They depend only on
    ''' the user setting, and Automatic means shown.
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType_YearlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType_AuditionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_EventInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType_EventInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType_StudyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key spelling ExamSessionInvoice differs from the Exams Sessions text produced for
    ''' code 15, so overrides must use this exact key.
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType_ExamSessionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceType_TermlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_PaymentSchedule
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaymentSchedule")>
    Public ReadOnly Property DepositInvoiceTransID_PaymentSchedule As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim item = Me.DepositInvoiceTransID_DLInvoiceLK
            If (item Is Nothing) Then Return Nothing

            Return item.PaymentSchedule
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_PaymentSchedule LabelDsc
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_PaymentSchedule_Label As String
        Get
            Dim s = ""
            If (UserGetLabelDsc("DepositInvoiceTransID_PaymentSchedule", s)) Then
                Return s
            End If

            Return Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_PaymentSchedule Visible
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' This follows the same rule as the term: in Edit mode it is
                            ' hidden when the schedule is null or the invoice is missing, and
                            ' it is shown in other modes.
                            If Not Me.DepositInvoiceTransID_PaymentSchedule.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_CreatedBy
    ''' </summary>
    <VSEditor("tblDLInvoice", "CreatedBy")>
    Public ReadOnly Property DepositInvoiceTransID_CreatedBy As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim item = Me.DepositInvoiceTransID_DLInvoiceLK
            ' Nothing becomes the default Guid for this non-nullable type, so a missing
            ' invoice cannot be told apart from a stored default value.
            If (item Is Nothing) Then Return Nothing

            Return item.CreatedBy
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_CreatedBy LabelDsc
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_CreatedBy_Label As String
        Get
            Dim s = ""
            If (UserGetLabelDsc("DepositInvoiceTransID_CreatedBy", s)) Then
                Return s
            End If

            Return Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_CreatedBy Visible
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_CreatedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_Tags
    ''' </summary>
    <VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>
    Public ReadOnly Property DepositInvoiceTransID_Tags As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(Tags Value)"
            End If

            Dim item = Me.DepositInvoiceTransID_DLInvoiceLK
            If (item Is Nothing) Then Return Nothing

            Return item.Tags
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_Tags LabelDsc
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_Tags_Label As String
        Get
            Dim s = ""
            If (UserGetLabelDsc("DepositInvoiceTransID_Tags", s)) Then
                Return s
            End If

            Return Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property

    ''' <summary>
    ''' DepositInvoiceTransID_Tags Visible
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' VB string equality treats Nothing as equal to "", so in Edit
                            ' mode a missing invoice, null tags or empty tags all hide the
                            ' field.
                            If Me.DepositInvoiceTransID_Tags = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public Property EventID_EventLK As LKEventViewModel
        Get
            ' When the parent is exactly an EventViewModel (a subclass does not match, because
            ' this compares types with Is), that parent's own event lookup is returned. The
            ' cache, the EventID check and the lookup list are all skipped, so the result can
            ' differ from what EventID alone would find.
            If (ParentCollection IsNot Nothing) AndAlso (ParentCollection.ParentUpdateableViewModel IsNot Nothing) AndAlso (ParentCollection.ParentUpdateableViewModel.GetType Is GetType(EventViewModel)) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, EventViewModel).LKEventViewModel
            End If

            ' With a parent collection, only the collection's list is searched and this
            ' instance's own EventLK is ignored. Without a parent list there is nothing to
            ' search, so Nothing is returned before the cache is consulted.
            If (ParentCollection IsNot Nothing) AndAlso (ParentCollection.EventLK Is Nothing) Then Return Nothing
            If (ParentCollection Is Nothing) AndAlso (EventLK Is Nothing) Then Return Nothing

            ' The cached item is reused only while its ID still equals EventID. Changing
            ' EventID directly therefore triggers a new linear search on the next read.
            If (m_EventID_EventLK Is Nothing) OrElse (m_EventID_EventLK.ID <> EventID) Then
                If (ParentCollection IsNot Nothing) Then
                    ' This is a linear scan that stops at the first matching ID, so if the
                    ' list holds duplicate IDs the earliest entry wins.
                    For Each item As LKEventViewModel In ParentCollection.EventLK
                        If (item.ID = EventID) Then
                            m_EventID_EventLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item As LKEventViewModel In EventLK
                        If (item.ID = EventID) Then
                            m_EventID_EventLK = item
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_EventID_EventLK
        End Get
        Set(ByVal value As LKEventViewModel)
            ' This returns early only when the same non-null instance is assigned again.
            ' Assigning Nothing always raises both events and clears the cached item, but it
            ' leaves EventID as it is.
            If (value IsNot Nothing) AndAlso (m_EventID_EventLK Is value) Then Return

            ' Changing is raised before the field is replaced and Changed after it, so
            ' listeners see the old value first and then the new one.
            RaiseEvent MVVMPropertyChanging("EventID_EventLK")


            m_EventID_EventLK = value
            ' EventID and the modified flag are touched only when a non-null item carries a
            ' different ID. Assigning another instance with the same ID changes the reference
            ' but marks nothing as modified.
            If (m_EventID_EventLK IsNot Nothing) AndAlso (Me.EventID <> m_EventID_EventLK.ID) Then
                Me.EventID = m_EventID_EventLK.ID
                ' An attached item records its change on the owning collection, and a detached
                ' one records it on itself. The attached branch assumes ParentCollection is
                ' set.
                If (Me.Attached) Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If

            RaiseEvent MVVMPropertyChanged("EventID_EventLK")
        End Set
    End Property

    ''' <summary>
    ''' EventID_DisplayName
    ''' </summary>
    Public ReadOnly Property EventID_DisplayName As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(DisplayName)"
            End If

            ' This is read through the lookup property, so it follows the same parent-first
            ' and cache rules and returns Nothing when no event is found.
            Dim itemLK = Me.EventID_EventLK
            If (itemLK Is Nothing) Then Return Nothing

            Return itemLK.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' EventID_EventDsc
    ''' </summary>
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public ReadOnly Property EventID_EventDsc As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(EventDsc Value)"
            End If

            Dim itemLK = Me.EventID_EventLK
            If (itemLK Is Nothing) Then Return Nothing

            Return itemLK.EventDsc
        End Get
    End Property

    ''' <summary>
    ''' EventID_EventDsc LabelDsc
    ''' </summary>
    Public ReadOnly Property EventID_EventDsc_Label As String
        Get
            Dim s = ""
            If (UserGetLabelDsc("EventID_EventDsc", s)) Then
                Return s
            End If

            ' The key EventDsc falls back to the text Event, not to the field name.
            Return Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("EventDsc", "Event")
        End Get
    End Property

    ''' <summary>
    ''' EventID_EventDsc Visible
    ''' </summary>
    Public ReadOnly Property EventID_EventDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Nothing compares equal to "" here, so in Edit mode a missing
                            ' event or an empty description hides the field.
                            If Me.EventID_EventDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' EventID_CentreID
    ''' </summary>
    <VSEditor("tblEvent", "CentreID")>
    Public ReadOnly Property EventID_CentreID As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim itemLK = Me.EventID_EventLK
            ' Nothing becomes the default Guid here, so a missing event is indistinguishable
            ' from a stored default centre.
            If (itemLK Is Nothing) Then Return Nothing

            Return itemLK.CentreID
        End Get
    End Property

    ''' <summary>
    ''' EventID_CentreID LabelDsc
    ''' </summary>
    Public ReadOnly Property EventID_CentreID_Label As String
        Get
            Dim s = ""
            If (UserGetLabelDsc("EventID_CentreID", s)) Then
                Return s
            End If

            Return Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
        End Get
    End Property

    ''' <summary>
    ''' EventID_CentreID Visible
    ''' </summary>
    Public ReadOnly Property EventID_CentreID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' EventID_VenueDsc
    ''' </summary>
    <VSEditor("tblEvent", "VenueDsc", MaxLength:=255)>
    Public ReadOnly Property EventID_VenueDsc As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(VenueDsc Value)"
            End If

            Dim itemLK = Me.EventID_EventLK
            If (itemLK Is Nothing) Then Return Nothing

            Return itemLK.VenueDsc
        End Get
    End Property

    ''' <summary>
    ''' EventID_VenueDsc LabelDsc
    ''' </summary>
    Public ReadOnly Property EventID_VenueDsc_Label As String
        Get
            Dim s = ""
            If (UserGetLabelDsc("EventID_VenueDsc", s)) Then
                Return s
            End If

            Return Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("VenueDsc", "Venue")
        End Get
    End Property

    ''' <summary>
    ''' EventID_VenueDsc Visible
    ''' </summary>
    Public ReadOnly Property EventID_VenueDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_VenueDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode, a missing event, a null venue or an empty venue
                            ' all hide the field.
                            If Me.EventID_VenueDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' EventID_VenueRoom
    ''' </summary>
    <VSEditor("tblEvent", "VenueRoom")>
    Public ReadOnly Property EventID_VenueRoom As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim itemLK = Me.EventID_EventLK
            If (itemLK Is Nothing) Then Return Nothing

            Return itemLK.VenueRoom
        End Get
    End Property

    ''' <summary>
    ''' EventID_VenueRoom LabelDsc
    ''' </summary>
    Public ReadOnly Property EventID_VenueRoom_Label As String
        Get
            Dim s = ""
            If (UserGetLabelDsc("EventID_VenueRoom", s)) Then
                Return s
            End If

            Return Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
        End Get
    End Property

    ''' <summary>
    ''' EventID_VenueRoom Visible
    ''' </summary>
    Public ReadOnly Property EventID_VenueRoom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_VenueRoom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode, a null room hides the field, and this includes the
                            ' case where no event is found.
                            If Not Me.EventID_VenueRoom.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' EventID_StartDate
    ''' </summary>
    <VSEditor("tblEvent", "StartDate")>
    Public ReadOnly Property EventID_StartDate As Date
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return CDate("01-Jan-2000")
            End If

            Dim itemLK = Me.EventID_EventLK
            ' Nothing converts to the default Date for this non-nullable type, so callers
            ' cannot tell a missing event apart from an unset date.
            If (itemLK Is Nothing) Then Return Nothing

            Return itemLK.StartDate
        End Get
    End Property

    ''' <summary>
    ''' EventID_StartDate Formatted
    ''' </summary>
    Public ReadOnly Property EventID_StartDate_Formatted As String
        Get
            'return value
            Dim s = ""
            ' A user-supplied format takes priority. Otherwise the date is formatted as
            ' dd-MMM-yy, with month abbreviations taken from CurrentUICulture rather than
            ' CurrentCulture. A missing event yields the default Date and renders as
            ' 01-Jan-01, not as an empty string.
            If (UserGetFormattedValue("EventID_StartDate", s)) Then
                Return s
            End If

            'method logic
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventID_StartDate)
        End Get
    End Property

    ''' <summary>
    ''' EventID_StartDate LabelDsc
    ''' </summary>
    Public ReadOnly Property EventID_StartDate_Label As String
        Get
            Dim s = ""
            If (UserGetLabelDsc("EventID_StartDate", s)) Then
                Return s
            End If

            Return Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("StartDate", "Start Date")
        End Get
    End Property

    ''' <summary>
    ''' EventID_StartDate Visible
    ''' </summary>
    Public ReadOnly Property EventID_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' #12:00:00 AM# with no date part is the default Date value, which
                            ' is also what the getter returns when there is no event. In Edit
                            ' mode, a missing event or an unset start date therefore hides the
                            ' field.
                            If Me.EventID_StartDate = #12:00:00 AM# Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' EventID_EndDate
    ''' </summary>
    <VSEditor("tblEvent", "EndDate")>
    Public ReadOnly Property EventID_EndDate As Date
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return CDate("01-Jan-2000")
            End If

            Dim itemLK = Me.EventID_EventLK
            If (itemLK Is Nothing) Then Return Nothing

            Return itemLK.EndDate
        End Get
    End Property

    ''' <summary>
    ''' EventID_EndDate Formatted
    ''' </summary>
    Public ReadOnly Property EventID_EndDate_Formatted As String
        Get
            'return value
            Dim s = ""
            ' This follows the same rules as the start date: a user format comes first, then
            ' dd-MMM-yy in the UI culture. A missing event shows as 01-Jan-01.
            If (UserGetFormattedValue("EventID_EndDate", s)) Then
                Return s
            End If

            'method logic
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventID_EndDate)
        End Get
    End Property

    ''' <summary>
    ''' EventID_EndDate LabelDsc
    ''' </summary>
    Public ReadOnly Property EventID_EndDate_Label As String
        Get
            Dim s = ""
            If (UserGetLabelDsc("EventID_EndDate", s)) Then
                Return s
            End If

            Return Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("EndDate", "End Date")
        End Get
    End Property

    ''' <summary>
    ''' EventID_EndDate Visible
    ''' </summary>
    Public ReadOnly Property EventID_EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' This uses the same default-Date test as the start date. A
                            ' missing event or an unset end date hides the field in Edit mode
                            ' only.
                            If Me.EventID_EndDate = #12:00:00 AM# Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' EventID_AcademicYear
    ''' </summary>
    <VSEditor("tblEvent", "AcademicYear")>
    Public ReadOnly Property EventID_AcademicYear As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim itemLK = Me.EventID_EventLK
            ' Nothing becomes the default Guid here, so a missing event is indistinguishable
            ' from a stored default year.
            If (itemLK Is Nothing) Then Return Nothing

            Return itemLK.AcademicYear
        End Get
    End Property

    ''' <summary>
    ''' EventID_AcademicYear LabelDsc
    ''' </summary>
    Public ReadOnly Property EventID_AcademicYear_Label As String
        Get
            Dim s = ""
            If (UserGetLabelDsc("EventID_AcademicYear", s)) Then
                Return s
            End If

            Return Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
        End Get
    End Property

    ''' <summary>
    ''' EventID_AcademicYear Visible
    ''' </summary>
    Public ReadOnly Property EventID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' EventID_Frequency
    ''' </summary>
    <VSEditor("tblEvent", "Frequency", MaxLength:=1)>
    Public ReadOnly Property EventID_Frequency As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' The designer value B falls on a mapped code, so the formatted text shows
                ' BiWeekly at design time.
                Return "B"
            End If

            Dim itemLK = Me.EventID_EventLK
            If (itemLK Is Nothing) Then Return Nothing

            Return itemLK.Frequency
        End Get
    End Property

    ''' <summary>
    ''' EventID_Frequency Formatted
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Formatted As String
        Get
            'return value
            Dim s = ""
            If (UserGetFormattedValue("EventID_Frequency", s)) Then
                Return s
            End If

            'method logic
            If Me.EventID_Frequency Is Nothing Then Return ""
            ' The Nothing check just above returns "" before the Select. Codes outside B, D,
            ' M, T and W also give an empty string.
            Select Case Me.EventID_Frequency
                Case "B"
                    Return "BiWeekly"
                Case "D"
                    Return "Daily"
                Case "M"
                    Return "Monthly"
                Case "T"
                    Return "Termly"
                Case "W"
                    Return "Weekly"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

#End Region


End Class
