' Exposes details of the invoice linked to a group membership (paid value, status, order number,
' heading, academic year and type) by reading the InvoiceTransID_DLInvoiceLK lookup. Each value
' has Formatted, Label and Visible companions that first ask the override hooks
' UserGetFormattedValue, UserGetLabelDsc and UserCodeCheckVisibility, then fall back to built-in
' defaults. The class also fills the pupil-activity contract, mostly from LKGroupMemberViewModel
' when it is set and from the membership's own fields when it is not. Client-side state such as
' the billing collection raises PropertyChanged only when ChangePropertyValue reports a change.
' Async loaders fetch the full record, the billing rows and the potential payers on demand, and
' CurrentGroupMemberBillingViewModel needs the billing collection loaded first.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels


Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' In design mode this returns 1 so the designer has a sample amount. Otherwise it reads the
    ''' linked invoice lookup and returns 0 when no invoice is linked, so no linked invoice and an
    ''' unpaid invoice give the same value.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            Else
                Dim invoiceLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
                If invoiceLK Is Nothing Then
                    Return 0D
                Else
                    Return invoiceLK.PaidValue
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override hook is asked first. The fallback uses the "c" currency format of the current
    ''' culture, so 12.5 shows as "£12.50" under en-GB.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' UserGetFormattedValue in this class returns False for every name, so the currency
            ' fallback is the text shown unless a derived class overrides the hook.
            If Not UserGetFormattedValue("InvoiceTransID_PaidValue", formattedValue) Then
                formattedValue = String.Format("{0:c}", InvoiceTransID_PaidValue)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_PaidValue", labelDsc) Then
                ' Used only when UserGetLabelDsc declines the name. The column key and an English
                ' default are passed to the shared text lookup.
                labelDsc = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get
            ' All the Visible properties follow this pattern. Hidden gives False, Visible gives
            ' True and any unlisted enum value gives False. Available depends on ViewMode: in View
            ' mode an empty value is hidden, and in every other mode the field is shown.
            ' UserCodeCheckVisibility returns Available for every InvoiceTransID_ name, so the
            ' empty test decides.
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Available
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A paid value of 0 also covers the no-invoice case. Trace: no linked
                        ' invoice gives PaidValue 0, so in View mode the field is hidden.
                        If InvoiceTransID_PaidValue = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode this returns the code "D". Otherwise it returns the invoice's one-character
    ''' status, or Nothing when no invoice is linked.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "D"
            Else
                Dim invoiceLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
                If invoiceLK Is Nothing Then
                    Return Nothing
                Else
                    Return invoiceLK.Status
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_Status", formattedValue) Then
                ' Nothing, meaning no linked invoice, becomes an empty string before the code
                ' mapping.
                If InvoiceTransID_Status Is Nothing Then
                    formattedValue = ""
                Else
                    ' Each known code maps to a word and any other code gives an empty string. For
                    ' example, "N" becomes "Normal" and "X" becomes "".
                    Select Case InvoiceTransID_Status
                        Case "D"
                            formattedValue = "Disputed"
                        Case "N"
                            formattedValue = "Normal"
                        Case "R"
                            formattedValue = "Review"
                        Case Else
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Status", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Available
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing a Nothing string with "" gives True. So in
                        ' View mode this hides the field both when no invoice is linked and when
                        ' the status is blank.
                        If InvoiceTransID_Status = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The design-mode placeholder text lets layouts show the field. At run time the value is
    ''' Nothing when no invoice is linked.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(OrderNo Value)"
            Else
                Dim invoiceLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
                If invoiceLK Is Nothing Then
                    Return Nothing
                Else
                    Return invoiceLK.OrderNo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_OrderNo", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("OrderNo", "Order No")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Available
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with Status, a Nothing order number counts as equal to "", so a
                        ' missing invoice hides the field in View mode.
                        If InvoiceTransID_OrderNo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This follows the same lookup pattern as OrderNo, with a longer maximum length declared on
    ''' the editor attribute.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(InvoiceHeading Value)"
            Else
                Dim invoiceLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
                If invoiceLK Is Nothing Then
                    Return Nothing
                Else
                    Return invoiceLK.InvoiceHeading
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceHeading", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Available
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing heading counts as equal to "", so this check also covers the
                        ' case where no invoice is linked.
                        If InvoiceTransID_InvoiceHeading = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable Guid, so no linked invoice gives a value without HasValue. Design mode
    ''' returns a fixed parsed value.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim invoiceLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
                If invoiceLK Is Nothing Then
                    Return Nothing
                Else
                    Return invoiceLK.AcademicYear
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_AcademicYear", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Available
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The emptiness test here is HasValue, because the value is a nullable
                        ' Guid rather than a string.
                        If Not InvoiceTransID_AcademicYear.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable Byte that the Formatted property maps to a type name. Design mode returns
    ''' 1.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Byte?
        Get
            If Bootstrapper.isDesignMode Then
                Return CByte(1)
            Else
                Dim invoiceLK As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
                If invoiceLK Is Nothing Then
                    Return Nothing
                Else
                    Return invoiceLK.InvoiceType
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_InvoiceType", formattedValue) Then
                ' Select Case on a nullable Byte that holds Nothing matches no numbered case and
                ' falls to Case Else, giving "". For example, 2 gives "Group Membership", 13 gives
                ' "Study" and 14 gives "".
                Select Case InvoiceTransID_InvoiceType
                    Case 1
                        formattedValue = "Pupil Charge"
                    Case 11
                        formattedValue = "Audition"
                    Case 12
                        formattedValue = "Event"
                    Case 13
                        formattedValue = "Study"
                    Case 15
                        formattedValue = "Exams Sessions"
                    Case 2
                        formattedValue = "Group Membership"
                    Case 3
                        formattedValue = "Hire Charge"
                    Case Else
                        formattedValue = ""
                End Select
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceType", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Available
                    ' Unlike the other invoice fields, Available returns True in every view mode,
                    ' so this field shows in View mode even when no invoice is linked.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This builds a throwaway instance for the designer, with a new empty collection, the
    ''' constructor flag set to True and an empty GroupMemberModel. Assigning ItemModelBase gives
    ''' bindings a model to read.
    ''' </summary>
    Public Shared ReadOnly Property GroupMemberViewModel_DesignMode As GroupMemberViewModel
        Get
            Dim designViewModel As New GroupMemberViewModel(New GroupMemberViewModelCollection(), True, Nothing, Nothing)
            Dim designModel As New Tortenix.Xperios.Models.GroupMemberModel()
            designViewModel.ItemModelBase = designModel
            Return designViewModel
        End Get
    End Property

#Region " Properties "
    ''' <summary>
    ''' This holds the billing rows for this member. It stays Nothing until it is assigned, for
    ''' example by LoadLookupGroupMemberBillingAsync.
    ''' </summary>
    Public Property GroupMemberBillingViewModelCollection As GroupMemberBillingViewModelCollection
        Get
            Return Me.m_GroupMemberBillingViewModelCollection
        End Get
        Set(value As GroupMemberBillingViewModelCollection)
            ' The backing field is passed to ChangePropertyValue, and the notification is raised
            ' only when that call returns True.
            If MyClass.ChangePropertyValue(Of GroupMemberBillingViewModelCollection)(Me.m_GroupMemberBillingViewModelCollection, value, "") Then
                Me.RaisePropertyChanged("GroupMemberBillingViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is a client-side flag for the expanded state of the membership section. It is not part
    ''' of the model.
    ''' </summary>
    Public Property MembershipIsExpanded As Boolean
        Get
            Return Me.m_MembershipIsExpanded
        End Get
        Set(value As Boolean)
            If MyClass.ChangePropertyValue(Of Boolean)(Me.m_MembershipIsExpanded, value, "") Then
                Me.RaisePropertyChanged("MembershipIsExpanded")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This reads the current item of the billing collection, so the collection must have been set
    ''' before this is read.
    ''' </summary>
    Public ReadOnly Property CurrentGroupMemberBillingViewModel As GroupMemberBillingViewModel
        Get
            Return Me.GroupMemberBillingViewModelCollection.CurrentListViewModel
        End Get
    End Property

    ''' <summary>
    ''' The linked lookup record is preferred. Without one, the name comes from the pupil lookup
    ''' column PupilID_FirstName. LastName below follows the same rule.
    ''' </summary>
    Public Overrides ReadOnly Property FirstName As String
        Get
            If Me.LKGroupMemberViewModel Is Nothing Then
                Return PupilID_FirstName
            Else
                Return Me.LKGroupMemberViewModel.FirstName
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property LastName As String
        Get
            If Me.LKGroupMemberViewModel Is Nothing Then
                Return PupilID_LastName
            Else
                Return Me.LKGroupMemberViewModel.LastName
            End If
        End Get
    End Property
#End Region

#Region " IPupilActivityViewModel Properties "
    ''' <summary>
    ''' This is blank when the parent collection reports a group view. Otherwise it is the group
    ''' description from the lookup record, which that branch reads without a null check.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityDsc As String
        Get
            If Me.ParentCollection.ParentViewIsGroup Then
                Return ""
            Else
                Return Me.LKGroupMemberViewModel.GroupDsc
            End If

        End Get
    End Property

    ''' <summary>
    ''' Returning Nothing from a Decimal property gives 0D, so memberships report a value of zero.
    ''' ActivityBalance does the same.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityTransValue As Decimal
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityBalance As Decimal
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The start date is preferred and the application date is the fallback. The lookup record is
    ''' used when present, and the member's own fields are used when it is not. For example, a
    ''' StartDate without a value and an ApplicationDateTime that is set give the application date.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityDate As Date?
        Get
            If Me.LKGroupMemberViewModel IsNot Nothing Then
                If Me.LKGroupMemberViewModel.StartDate.HasValue Then
                    Return Me.LKGroupMemberViewModel.StartDate
                Else
                    Return Me.LKGroupMemberViewModel.ApplicationDateTime
                End If
            Else
                If Me.StartDate.HasValue Then
                    Return Me.StartDate
                Else
                    Return Me.ApplicationDateTime
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' This prefers the lookup's formatted status. The ActivityStatus setter updates that lookup's
    ''' status so that this text follows a status change.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityStatusDsc As String
        Get
            If Me.LKGroupMemberViewModel IsNot Nothing Then
                Return Me.LKGroupMemberViewModel.Status_Formatted
            Else
                Return Me.Status_Formatted
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityType As String
        Get
            Return "Membership"
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityRef As String
        Get
            Return Me.ApplicationRef
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
        Get
            Return ServiceTypeModel.ServiceTypeCategoryEnum.GroupMembership
        End Get
    End Property

    ''' <summary>
    ''' The service type comes from the lookup record, or from the group's service type column when
    ''' there is no lookup.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityServiceType As Guid
        Get
            If Me.LKGroupMemberViewModel IsNot Nothing Then
                Return Me.LKGroupMemberViewModel.ServiceType
            Else
                Return Me.GroupID_ServiceType
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityPupilID As Guid
        Get
            Return Me.PupilID
        End Get
    End Property

    ''' <summary>
    ''' This and the debtor and booker members below pass the membership's own fields through
    ''' unchanged, with no lookup fallback.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityDebtor As Guid?
        Get
            Return Me.Debtor
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDebtor_Individual As Boolean
        Get
            Return Me.Debtor_Individual
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDebtor_Title As String
        Get
            Return Me.Debtor_Title
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDebtor_FirstName As String
        Get
            Return Me.Debtor_FirstName
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDebtor_LastName As String
        Get
            Return Me.Debtor_LastName
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDebtor_ContactName As String
        Get
            Return Me.Debtor_ContactName
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityDebtor_Email As String
        Get
            Return Me.Debtor_Email
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityBooker As Guid?
        Get
            Return Me.Booker
        End Get
    End Property

    ''' <summary>
    ''' The activity entry ID is the membership key, GroupMemberID.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityEntryID As Guid
        Get
            Return Me.GroupMemberID
        End Get
    End Property

    ''' <summary>
    ''' The invoice link is taken only from the lookup record. Without one, there is no invoice ID,
    ''' so the InvoiceTransID_ properties also see no invoice.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityInvoiceTransID As Guid?
        Get
            If Me.LKGroupMemberViewModel IsNot Nothing Then
                Return Me.LKGroupMemberViewModel.InvoiceTransID
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Memberships have no deposit invoice here, so this is always Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityDepositInvoiceTransID As Guid?
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' When the status changes, the new value is also written to the lookup model so that
    ''' ActivityStatusDsc, which reads the lookup's formatted status, matches. Both names are then
    ''' raised. The setter reads LKGroupMemberViewModel without a null check once a change is
    ''' reported.
    ''' </summary>
    Public Overrides Property ActivityStatus As String
        Get
            Return Me.Status
        End Get
        Set(value As String)
            If MyClass.ChangePropertyValue(Of String)(Me.Status, value, "") Then
                Me.LKGroupMemberViewModel.LKGroupMemberModel.Status = value
                Me.RaisePropertyChanged("ActivityStatus")
                Me.RaisePropertyChanged("ActivityStatusDsc")
            End If
        End Set
    End Property

    Public Overrides Property ActivityLeaveReason As Guid?
        Get
            Return Me.LeaveReason
        End Get
        Set(value As Guid?)
            If MyClass.ChangePropertyValue(Of Guid?)(Me.LeaveReason, value, "") Then
                Me.RaisePropertyChanged("ActivityLeaveReason")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns "" and the setter discards the value it is given.
    ''' </summary>
    Public Overrides Property ActivityLeaveReasonInfo As String
        Get
            Return ""
        End Get
        Set(value As String)

        End Set
    End Property

    Public Overrides Property ActivityFinishDate As Date?
        Get
            Return Me.FinishDate
        End Get
        Set(value As Date?)
            If MyClass.ChangePropertyValue(Of Date?)(Me.FinishDate, value, "") Then
                Me.RaisePropertyChanged("ActivityFinishDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returning Nothing from a non-nullable Date gives the default Date value.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityLeaveRequestDate As Date
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityLeaveRequestInfo As String
        Get
            Return ""
        End Get
    End Property

#End Region

#Region " Header Properties "
    ''' <summary>
    ''' Header text comes from the language table by key, with the English default used when the key
    ''' has no entry. The three headers share this pattern.
    ''' </summary>
    Public ReadOnly Property Pupil_Header As String
        Get
            Return Language.GetLanguageString("Pupil_Header", "Pupil Details")
        End Get
    End Property

    Public ReadOnly Property Membership_Header As String
        Get
            Return Language.GetLanguageString("Membership_Header", "Membership")
        End Get
    End Property

    Public ReadOnly Property Billing_Header As String
        Get
            Return Language.GetLanguageString("Billing_Header", "Billing")
        End Get
    End Property

#End Region

#Region " Client Sided Properties "
    ''' <summary>
    ''' This is a client-side display name for a pupil being added. It raises a notification only
    ''' when ChangePropertyValue reports a change.
    ''' </summary>
    Public Property AddedPupilDisplayName As String
        Get
            Return Me.m_AddedPupilDisplayName
        End Get
        Set(value As String)
            If MyClass.ChangePropertyValue(Of String)(Me.m_AddedPupilDisplayName, value, "") Then
                Me.RaisePropertyChanged("AddedPupilDisplayName")
            End If
        End Set
    End Property

#End Region

#Region " IPupilActivityViewModel Functions "
    ''' <summary>
    ''' This makes this item current in its parent collection. It assigns only when it is not
    ''' already current, so no redundant change is raised.
    ''' </summary>
    Public Overrides Sub SetPupilActivityParentCurrentViewModel()
        If Not Me.ParentCollection.CurrentListViewModel Is Me Then
            Me.ParentCollection.CurrentListViewModel = Me
        End If
    End Sub

    ''' <summary>
    ''' Returning True makes a Label property use FormattedValue, and False makes it use its default
    ''' text. Only "Debtor" is overridden here. For example, "InvoiceTransID_Status" returns False,
    ''' so its label comes from GetTextString("Status", "Status").
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean

        Select Case PropertyName
            Case "Debtor"
                FormattedValue = "Person Paying Fee"
                Return True
        End Select

        Return False
    End Function

    ''' <summary>
    ''' No property names are handled, so this always returns False and every Formatted getter uses
    ''' its built-in default.
    ''' </summary>
    Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean

        Select Case propertyName

        End Select

        Return False
    End Function

    Public Overrides Sub SetCalculatedLookupValues(ColumnList As String, LKBaseViewModel As Object)



    End Sub

    ''' <summary>
    ''' The listed membership fields are forced to Visible while the parent collection is in
    ''' EditPupil or AddPupil mode, and are Available otherwise. Every other name returns Available.
    ''' For example, "Notes" in AddPupil mode is Visible, while "InvoiceTransID_OrderNo" is
    ''' Available and so depends on its View-mode empty check.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum

        Select Case PropertyName
            Case "Status",
                 "Subject",
                 "Part",
                 "StartDate",
                 "MemberNo",
                 "Discount",
                 "Remission",
                 "Bursary1",
                 "Bursary2",
                 "Notes"
                If Me.ParentCollection.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.EditPupil OrElse Me.ParentCollection.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.AddPupil Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Available
                End If

        End Select

        Return TortenixCoreEnums.CheckVisibilityEnum.Available
    End Function

#End Region

#Region " Functions "

    ''' <summary>
    ''' Initialisation is handed to the base pupil-activity routine, together with this item's
    ''' parent collection.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        MyBase.PupilActivityViewModelInitialisation(ParentCollection)
    End Sub

    ''' <summary>
    ''' This raises EditGroupMember and a set of Visible names so that bindings re-read them.
    ''' Visibility depends on the parent's view mode, and that mode can change without any of these
    ''' properties changing.
    ''' </summary>
    Sub RefreshForEdit()
        Me.RaisePropertyChanged("EditGroupMember")
        Me.RaisePropertyChanged("Status_Visible")
        Me.RaisePropertyChanged("Subject_Visible")
        Me.RaisePropertyChanged("Part_Visible")
        Me.RaisePropertyChanged("StartDate_Visible")
        Me.RaisePropertyChanged("FinishDate_Visible")
        Me.RaisePropertyChanged("LeaveReason_Visible")
        Me.RaisePropertyChanged("ChargePeriod_Visible")
        Me.RaisePropertyChanged("InitialDiscount_Visible")
        Me.RaisePropertyChanged("Remission_Visible")
        Me.RaisePropertyChanged("Bursary1_Visible")
        Me.RaisePropertyChanged("Bursary2_Visible")
        Me.RaisePropertyChanged("Notes_Visible")
    End Sub

    ''' <summary>
    ''' When the pupil's consent collection is replaced, PupilConsentDetails_Visible is raised again
    ''' so that bindings re-evaluate it.
    ''' </summary>
    Private Sub PupilViewModelPropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "ContactConsentViewModelCollection"
                Me.RaisePropertyChanged("PupilConsentDetails_Visible")

        End Select
    End Sub

    ''' <summary>
    ''' This sets up defaults for a new membership: status "W" and a start date of today.
    ''' </summary>
    Public Sub SetUpNewMembership()

        Me.Status = "W"
        ' Date.Now.Date is local time with the time part cut off, so the start date holds only the
        ' day.
        Me.StartDate = Date.Now.Date
        ' A billing item is created for this member's billing collection and stamped with its
        ' GroupMemberID.
        Dim GroupMemberBillingViewModel = New GroupMemberBillingViewModel(Me.GroupMemberBillingViewModelCollection, True)
        With GroupMemberBillingViewModel
            .GroupMemberID = Me.GroupMemberID
        End With

    End Sub


#End Region


#Region "Loading"

    ''' <summary>
    ''' Loads the member's full record once, for editing, as HireViewModel.LoadHireAsync does for a
    ''' hire; later calls return an empty reply without going to the server.
    ''' </summary>
    Public Async Function LoadGroupMemberAsync() As Task(Of ServerReplyContext)
        If ItemModel IsNot Nothing Then Return New ServerReplyContext
        ' ItemModel is checked above to avoid a second fetch, so the server is reached only while
        ' no model is held.
        Dim oServerReply As ServerReplyContext = Await GetItem(0)
        If Not oServerReply.Success Then
            ' On failure the error is shown and the reply is returned before the lookups are
            ' loaded.
            BaseViewModel.DisplayErrorMessage("Load Group Member", oServerReply.ErrorContext, Nothing) : Return oServerReply
        End If
        ' The parent collection's lookups are loaded only after the record has loaded
        ' successfully.
        Await ParentCollection.LoadLookups()
        Return oServerReply
    End Function

    ''' <summary>
    ''' Loads the member's billing rows once, as lookup rows; the collection is assigned before the
    ''' fetch, so a later call returns early even if this fetch failed.
    ''' </summary>
    Public Async Function LoadLookupGroupMemberBillingAsync() As Task(Of ServerReplyContext)
        If GroupMemberBillingViewModelCollection IsNot Nothing Then Return New ServerReplyContext
        ' The new collection takes the parent record card and container from ParentCollection,
        ' with this member as owner and the flag set to True.
        GroupMemberBillingViewModelCollection = New GroupMemberBillingViewModelCollection(ParentCollection.ParentRecordCardViewModel, ParentCollection.ParentContainerViewModel, Me, True)
        ' The rows are fetched by GroupMemberID. A failure is reported to the user but still
        ' returned, so callers can check Success.
        Dim oServerReply As ServerReplyContext = Await GroupMemberBillingViewModelCollection.GetGroupMemberBillingLookupItems(GroupMemberID)
        If Not oServerReply.Success Then
            BaseViewModel.DisplayErrorMessage("Load Group Member Billing", oServerReply.ErrorContext, Nothing)
        End If
        Return oServerReply
    End Function

    ''' <summary>
    ''' The contacts who may pay for the pupil chosen for a new membership (the pupil's parents and
    ''' other linked payers, as PupilProxy.LoadPotentialPayersAsync finds them).
    ''' </summary>
    Public Property PotentialPayers As List(Of ContactViewModel)

    ''' <summary>
    ''' Unlike the other loaders, this fetches on every call. Each returned model is wrapped in a
    ''' new ContactViewModel. On failure the previous list is kept and no notification is raised.
    ''' </summary>
    Public Async Function LoadPotentialPayersAsync() As Task(Of ServerReplyContext)
        Dim ListReply = Await New Tortenix.DataProxy.PupilProxy().LoadPotentialPayersAsync(PupilID)
        If ListReply.Success Then
            PotentialPayers = ListReply.ModelList.Select(Function(m) New ContactViewModel() With {.ItemModel = m}).ToList
            ' PotentialPayers is an auto-property that raises nothing itself, so the change
            ' notification is raised explicitly after the assignment.
            RaisePropertyChanged("PotentialPayers")
        End If
        Return ListReply
    End Function

#End Region

End Class
