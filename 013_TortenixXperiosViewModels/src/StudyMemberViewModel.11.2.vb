Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

    'All fields for InvoiceTransID.InvoiceTransIDInvoiceTransID are declared as 'Public Readonly Visible' below...

    ''' <summary>
    ''' CheckVisibility that evaluates whether or not to make the InvoiceTransID_Status CheckBox visible
    ''' </summary>
    ''' <value>True or False</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            ' Every _Visible property follows this rule. User code decides first. IsFalse hides
            ' the field and IsTrue shows it. IfPopulated shows the field in every mode except
            ' View, where an empty value hides it. Any other result hides the field.
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If InvoiceTransID_Status = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CheckVisibility that evaluates whether or not to make the InvoiceTransID_Status_Disputed CheckBox visible
    ''' </summary>
    ''' <value>True or False</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property InvoiceTransID_Status_Disputed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Disputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    ' IfPopulated has no value test here, so this checkbox shows whenever user
                    ' code does not hide it. The same holds for the other Status and InvoiceType
                    ' checkbox options.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CheckVisibility that evaluates whether or not to make the InvoiceTransID_Status_Normal CheckBox visible
    ''' </summary>
    ''' <value>True or False</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property InvoiceTransID_Status_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CheckVisibility that evaluates whether or not to make the InvoiceTransID_Status_Pending CheckBox visible
    ''' </summary>
    ''' <value>True or False</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property InvoiceTransID_Status_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CheckVisibility that evaluates whether or not to make the InvoiceTransID_Status_Review CheckBox visible
    ''' </summary>
    ''' <value>True or False</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property InvoiceTransID_Status_Review_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Review")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Displays the DLInvoice based on InvoiceTransID
    ''' </summary>
    ''' VSEditor:"tblDLInvoice.OrderNo", MaxLength:="50"
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            ' In design mode a placeholder is returned and the invoice lookup is never touched, so
            ' the designer can render without loaded data.
            If Bootstrapper.IsDesignMode Then
                Return "(OrderNo Value)"
            End If
            ' The ?. gives Nothing when no invoice is linked.
            Return InvoiceTransID_DLInvoiceLK?.OrderNo
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            Dim mDsc As String = ""
            ' A label supplied by user code wins. Otherwise the language string for the key is
            ' used, with the English text as its fallback.
            Dim aResult As Boolean = UserGetLabelDsc("InvoiceTransID_OrderNo", mDsc)
            If aResult = False Then
                mDsc = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
            End If
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing with "" is also true for Nothing, so a
                        ' missing invoice hides the field in View mode just as an empty order
                        ' number does.
                        If InvoiceTransID_OrderNo = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Displays the DLInvoice based on InvoiceTransID
    ''' </summary>
    ''' VSEditor:"tblDLInvoice.InvoiceHeading", MaxLength:="255"
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InvoiceHeading Value)"
            End If
            Return InvoiceTransID_DLInvoiceLK?.InvoiceHeading
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim mDsc As String = ""
            Dim aResult As Boolean = UserGetLabelDsc("InvoiceTransID_InvoiceHeading", mDsc)
            If aResult = False Then
                mDsc = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
            End If
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If InvoiceTransID_InvoiceHeading = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Displays the DLInvoice based on InvoiceTransID
    ''' </summary>
    ''' VSEditor:"tblDLInvoice.AcademicYear", MaxLength:="0"
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A missing invoice becomes Guid.Empty rather than Nothing, because the property is
            ' not nullable.
            Return If(InvoiceTransID_DLInvoiceLK?.AcademicYear, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            Dim mDsc As String = ""
            Dim aResult As Boolean = UserGetLabelDsc("InvoiceTransID_AcademicYear", mDsc)
            If aResult = False Then
                mDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' AcademicYear is a non-nullable Guid with no emptiness test, so
                        ' IfPopulated never hides it. A missing invoice shows as Guid.Empty.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Displays the DLInvoice based on InvoiceTransID
    ''' </summary>
    ''' VSEditor:"tblDLInvoice.AcademicYearTerm", MaxLength:="0"
    <VSEditor("tblDLInvoice", "AcademicYearTerm")>
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Unlike AcademicYear, this stays Nothing when no invoice is linked or no term is set.
            Return InvoiceTransID_DLInvoiceLK?.AcademicYearTerm
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Label As String
        Get
            Dim mDsc As String = ""
            Dim aResult As Boolean = UserGetLabelDsc("InvoiceTransID_AcademicYearTerm", mDsc)
            If aResult = False Then
                mDsc = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing here covers both a missing invoice and an unset term, and either
                        ' one hides the field in View mode.
                        If InvoiceTransID_AcademicYearTerm Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Displays the DLInvoice based on InvoiceTransID
    ''' </summary>
    ''' VSEditor:"tblDLInvoice.InvoiceType", MaxLength:="0"
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' This design-mode value formats as "Yearly Invoice".
                Return 1
            End If
            ' A missing invoice reads as 0, and 0 formats to an empty string.
            Return If(InvoiceTransID_DLInvoiceLK?.InvoiceType, CByte(0))
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' A value formatted by user code takes priority over the table below.
            Dim aResult As Boolean = UserGetFormattedValue("InvoiceTransID_InvoiceType", mFormatted)
            If aResult = False Then
                ' Codes without a case, such as 0 or 14, format to "". Unlike the labels, these
                ' texts are fixed English strings and are not looked up through XperiosLanguage.
                Select Case InvoiceTransID_InvoiceType
                    Case 1
                        mFormatted = "Yearly Invoice"
                    Case 11
                        mFormatted = "Audition"
                    Case 12
                        mFormatted = "Event"
                    Case 13
                        mFormatted = "Study"
                    Case 15
                        mFormatted = "Exams Sessions"
                    Case 2
                        mFormatted = "Termly Invoice"
                    Case Else
                        mFormatted = ""
                End Select
            End If
            Return mFormatted
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim mDsc As String = ""
            Dim aResult As Boolean = UserGetLabelDsc("InvoiceTransID_InvoiceType", mDsc)
            If aResult = False Then
                mDsc = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' InvoiceType is a Byte with no emptiness test, so IfPopulated cannot hide
                        ' it even when it reads 0.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CheckVisibility that evaluates whether or not to make the InvoiceTransID_InvoiceType_YearlyInvoice CheckBox visible
    ''' </summary>
    ''' <value>True or False</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property InvoiceTransID_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_YearlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CheckVisibility that evaluates whether or not to make the InvoiceTransID_InvoiceType_AuditionInvoice CheckBox visible
    ''' </summary>
    ''' <value>True or False</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property InvoiceTransID_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_AuditionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CheckVisibility that evaluates whether or not to make the InvoiceTransID_InvoiceType_EventInvoice CheckBox visible
    ''' </summary>
    ''' <value>True or False</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property InvoiceTransID_InvoiceType_EventInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_EventInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CheckVisibility that evaluates whether or not to make the InvoiceTransID_InvoiceType_StudyInvoice CheckBox visible
    ''' </summary>
    ''' <value>True or False</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property InvoiceTransID_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_StudyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CheckVisibility that evaluates whether or not to make the InvoiceTransID_InvoiceType_ExamSessionInvoice CheckBox visible
    ''' </summary>
    ''' <value>True or False</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property InvoiceTransID_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ExamSessionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CheckVisibility that evaluates whether or not to make the InvoiceTransID_InvoiceType_TermlyInvoice CheckBox visible
    ''' </summary>
    ''' <value>True or False</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property InvoiceTransID_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_TermlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Displays the DLInvoice based on InvoiceTransID
    ''' </summary>
    ''' VSEditor:"tblDLInvoice.PaymentSchedule", MaxLength:="0"
    <VSEditor("tblDLInvoice", "PaymentSchedule")>
    Public ReadOnly Property InvoiceTransID_PaymentSchedule As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' This stays Nothing when no invoice is linked or no schedule is set.
            Return InvoiceTransID_DLInvoiceLK?.PaymentSchedule
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Label As String
        Get
            Dim mDsc As String = ""
            Dim aResult As Boolean = UserGetLabelDsc("InvoiceTransID_PaymentSchedule", mDsc)
            If aResult = False Then
                mDsc = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing invoice or an unset schedule hides the field in View mode.
                        If InvoiceTransID_PaymentSchedule Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Displays the DLInvoice based on InvoiceTransID
    ''' </summary>
    ''' VSEditor:"tblDLInvoice.CreatedBy", MaxLength:="0"
    <VSEditor("tblDLInvoice", "CreatedBy")>
    Public ReadOnly Property InvoiceTransID_CreatedBy As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A missing invoice becomes Guid.Empty, and the visibility rule below never hides it.
            Return If(InvoiceTransID_DLInvoiceLK?.CreatedBy, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_CreatedBy_Label As String
        Get
            Dim mDsc As String = ""
            Dim aResult As Boolean = UserGetLabelDsc("InvoiceTransID_CreatedBy", mDsc)
            If aResult = False Then
                mDsc = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_CreatedBy_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' CreatedBy has no emptiness test, so IfPopulated always shows it.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Displays the DLInvoice based on InvoiceTransID
    ''' </summary>
    ''' VSEditor:"tblDLInvoice.Tags", MaxLength:="4000"
    <VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>
    Public ReadOnly Property InvoiceTransID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If
            Return InvoiceTransID_DLInvoiceLK?.Tags
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Tags_Label As String
        Get
            Dim mDsc As String = ""
            Dim aResult As Boolean = UserGetLabelDsc("InvoiceTransID_Tags", mDsc)
            If aResult = False Then
                mDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Tags_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Tags is Nothing when no invoice is linked, which counts as empty here.
                        If InvoiceTransID_Tags = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'All fields for LeaveReason.LeaveReasonLeaveReason are declared as 'Public Readonly Visible' below...


    ''' LKLink for the LeaveReason to LeaveReason link on LeaveReasonLeaveReason
    Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
    ''' <summary>
    ''' Resolves the leave reason record that matches the LeaveReason ID and caches it in
    ''' m_LeaveReason_LeaveReasonLK. The setter keeps LeaveReason in step with the record that is
    ''' assigned.
    ''' </summary>
    Public Property LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
        Get
            ' This reads as (LeaveReason Is Nothing) = False, so lookups run only when a leave
            ' reason ID is set. With no ID the getter returns Nothing and leaves the cached item
            ' untouched.
            If LeaveReason Is Nothing = False Then
                'Lookup to the parent's ID, dependant on the relationship between LeaveReasonand the parent or by the PrimaryForeignKey column
                If ParentCollection?.ParentUpdateableViewModel Is Nothing = False AndAlso ParentCollection.ParentUpdateableViewModel.GetType = GetType(LeaveReasonViewModel) Then
                    ' Branch order matters. A parent of exactly type LeaveReasonViewModel wins
                    ' over every list lookup, and a subclass of it fails the GetType test and
                    ' falls through. This returns the parent's own item without comparing its ID
                    ' to LeaveReason and without filling the cache.
                    Return CType(ParentCollection.ParentUpdateableViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel

                ElseIf ParentCollection Is Nothing = False AndAlso ParentCollection.LeaveReasonLK Is Nothing Then
                    ' Inside a parent collection, only the collection's list is searched and never
                    ' this object's LeaveReasonLK. If that list is missing, no record is found.
                    Return Nothing

                ElseIf ParentCollection Is Nothing AndAlso LeaveReasonLK Is Nothing Then
                    ' Outside a collection, this object's own LeaveReasonLK list is the only
                    ' source.
                    Return Nothing

                Else
                    'Test previously selected one
                    If m_LeaveReason_LeaveReasonLK Is Nothing OrElse m_LeaveReason_LeaveReasonLK.ID <> LeaveReason Then

                        'Perform a lookup
                        If ParentCollection Is Nothing = False Then
                            ' This search runs only when the cache is empty or holds a different
                            ' ID. A cached item is reused while its ID still equals LeaveReason.
                            ' The search is linear, and if IDs are duplicated the first matching
                            ' item wins.
                            For Each mItem In ParentCollection.LeaveReasonLK
                                If mItem.ID = LeaveReason Then
                                    m_LeaveReason_LeaveReasonLK = mItem
                                    Exit For
                                End If
                            Next
                        Else
                            For Each mItem In LeaveReasonLK
                                If mItem.ID = LeaveReason Then
                                    m_LeaveReason_LeaveReasonLK = mItem
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    ' Returns whatever the cache holds after the search.
                    Return m_LeaveReason_LeaveReasonLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKLeaveReasonViewModel)
            ' The cache is replaced before the ID is written. Assigning Nothing only clears the
            ' cache and leaves LeaveReason as it was, so the next read searches the list again.
            m_LeaveReason_LeaveReasonLK = value

            'Set the LeaveReason Value from the PrimaryKeyValue
            If m_LeaveReason_LeaveReasonLK Is Nothing = False AndAlso (LeaveReason <> m_LeaveReason_LeaveReasonLK.ID OrElse LeaveReason Is Nothing) Then
                ' This is also reached when LeaveReason is Nothing. There the <> comparison yields
                ' Nothing, which If does not treat as true, so the Is Nothing test is what lets a
                ' first selection write its ID. Assigning an item whose ID already matches writes
                ' nothing and raises no modified flag.
                LeaveReason = m_LeaveReason_LeaveReasonLK.ID

                ' When attached, the change is flagged on the parent collection instead of on this
                ' object.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' A display value for the LKLeaveReasonViewModel
    ''' </summary>
    ''' <returns>A display value</returns>
    Public ReadOnly Property LeaveReason_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If
            ' Reading this goes through LeaveReason_LeaveReasonLK, which may search the list and
            ' update the cache.
            Return LeaveReason_LeaveReasonLK?.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' Explanation of Reason for Student Leaving
    ''' </summary>
    ''' <returns>A maximum of 30 character(s)</returns>
    ''' VSEditor:"tblLeaveReason.LeaveReasonDsc", MaxLength:="30"
    <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
    Public ReadOnly Property LeaveReason_LeaveReasonDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonDsc Value)"
            End If
            ' Nothing when no leave reason is selected or no record matches it.
            Return LeaveReason_LeaveReasonLK?.LeaveReasonDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label As String
        Get
            Dim mDsc As String = ""
            Dim aResult As Boolean = UserGetLabelDsc("LeaveReason_LeaveReasonDsc", mDsc)
            If aResult = False Then
                mDsc = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
            End If
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' No selected reason gives Nothing, which this comparison treats as empty,
                        ' so the field is hidden in View mode.
                        If LeaveReason_LeaveReasonDsc = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Display Leave Reason in Tuition Area Lessons
    ''' </summary>
    ''' VSEditor:"tblLeaveReason.ApplyToTuition", MaxLength:="0"
    <VSEditor("tblLeaveReason", "ApplyToTuition")>
    Public ReadOnly Property LeaveReason_ApplyToTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A missing leave reason record reads as False rather than Nothing.
            Return If(LeaveReason_LeaveReasonLK?.ApplyToTuition, False)
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToTuition_Label As String
        Get
            Dim mDsc As String = ""
            Dim aResult As Boolean = UserGetLabelDsc("LeaveReason_ApplyToTuition", mDsc)
            If aResult = False Then
                mDsc = XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
            End If
            Return mDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToTuition_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' ApplyToTuition is a non-nullable Boolean, so IfPopulated always shows
                        ' it, even when no reason is selected.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Display Leave Reason in Group Membership Forms
    ''' </summary>
    ''' VSEditor:"tblLeaveReason.ApplyToGroupMemberships", MaxLength:="0"
    <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A missing leave reason record reads as False.
            Return If(LeaveReason_LeaveReasonLK?.ApplyToGroupMemberships, False)
        End Get
    End Property

End Class
