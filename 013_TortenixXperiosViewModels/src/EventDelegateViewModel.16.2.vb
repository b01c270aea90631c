Imports Tortenix.Core
Imports Tortenix.Core.Module
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

    'InvoiceTransID.InvoiceType_EventInvoice
    Public ReadOnly Property InvoiceTransID_InvoiceType_EventInvoice_Visible As Boolean
        Get
            ' Visibility pattern used throughout: a user-code override of Hide or Show wins.
            ' Parent falls back to this class's default, and any other result hides the field.
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_EventInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value outside the three handled
            ' cases.
            Return False
        End Get
    End Property
    'InvoiceTransID.InvoiceType_StudyInvoice
    Public ReadOnly Property InvoiceTransID_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_StudyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Return True
            End Select
            Return False
        End Get
    End Property
    'InvoiceTransID.InvoiceType_ExamSessionInvoice
    Public ReadOnly Property InvoiceTransID_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ExamSessionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Return True
            End Select
            Return False
        End Get
    End Property
    'InvoiceTransID.InvoiceType_TermlyInvoice
    Public ReadOnly Property InvoiceTransID_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_TermlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Return True
            End Select
            Return False
        End Get
    End Property
    'InvoiceTransID.PaymentSchedule
          <VSEditor("tblDLInvoice","PaymentSchedule")> _
    Public ReadOnly Property InvoiceTransID_PaymentSchedule As Guid?
        Get
            Dim l_InvoiceTransID_PaymentSchedule As Guid?
            ' Design mode returns fixed sample values without touching the lookup, so the designer
            ' renders without loading data.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' With no linked invoice lookup, the null-conditional leaves the result Nothing.
            l_InvoiceTransID_PaymentSchedule = InvoiceTransID_DLInvoiceLK?.PaymentSchedule

            Return l_InvoiceTransID_PaymentSchedule
        End Get
    End Property

        Public ReadOnly Property InvoiceTransID_PaymentSchedule_Label As String
            Get
                Dim l_Label As String = ""
                ' A user-supplied label wins. Otherwise the language string is looked up by the
                ' column name, with the English text as the default.
                If Not UserGetLabelDsc("InvoiceTransID_PaymentSchedule", l_Label) Then
                    l_Label = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
                End If
                Return l_Label
            End Get
        End Property
    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    ' The Parent default depends on the view mode. Only DisplayMode hides empty
                    ' values, and every other mode shows the field so it can be seen while
                    ' editing.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayMode
                            ' PaymentSchedule is a nullable Guid, so in display mode the field
                            ' hides only when no schedule is set. An all-zero Guid still counts as
                            ' a value.
                            If Not InvoiceTransID_PaymentSchedule.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    'InvoiceTransID.CreatedBy
          <VSEditor("tblDLInvoice","CreatedBy")> _
    Public ReadOnly Property InvoiceTransID_CreatedBy As Guid
        Get
            Dim l_InvoiceTransID_CreatedBy As Guid
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            l_InvoiceTransID_CreatedBy = InvoiceTransID_DLInvoiceLK?.CreatedBy

            Return l_InvoiceTransID_CreatedBy
        End Get
    End Property

        Public ReadOnly Property InvoiceTransID_CreatedBy_Label As String
            Get
                Dim l_Label As String = ""
                If Not UserGetLabelDsc("InvoiceTransID_CreatedBy", l_Label) Then
                    l_Label = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
                End If
                Return l_Label
            End Get
        End Property
    Public ReadOnly Property InvoiceTransID_CreatedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    ' No DisplayMode case, so CreatedBy stays visible in every mode, whatever its
                    ' value.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    'InvoiceTransID.Tags
          <VSEditor("tblDLInvoice","Tags",MaxLength:=4000)> _
    Public ReadOnly Property InvoiceTransID_Tags As String
        Get
            Dim l_InvoiceTransID_Tags As String
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"

            ' Tags is Nothing, not "", when the invoice lookup is absent.
            l_InvoiceTransID_Tags = InvoiceTransID_DLInvoiceLK?.Tags

            Return l_InvoiceTransID_Tags
        End Get
    End Property

        Public ReadOnly Property InvoiceTransID_Tags_Label As String
            Get
                Dim l_Label As String = ""
                If Not UserGetLabelDsc("InvoiceTransID_Tags", l_Label) Then
                    l_Label = XperiosLanguage.GetLanguageString("Tags", "Tags")
                End If
                Return l_Label
            End Get
        End Property
    Public ReadOnly Property InvoiceTransID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayMode
                            ' In Visual Basic, a Nothing string compares equal to "". A missing
                            ' lookup, which yields Nothing, is therefore hidden here just like
                            ' empty tags.
                            If InvoiceTransID_Tags = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Does nothing when a lookup is already cached, whether or not it matches the current key. It
    ''' also returns early when there is no key to load.
    ''' </summary>
    Public Async Function EnsureDepositInvoiceTransID_DLInvoiceLKLoadedAsync() As Task
        ' Reading the property here goes through its getter, so the key check and the background
        ' reload there run first.
        If DepositInvoiceTransID_DLInvoiceLK Is Nothing Then    'Ensure loaded
            If DepositInvoiceTransID Is Nothing Then Exit Function
    Await DepositInvoiceTransID_DLInvoiceLK?.LoadAsync(DepositInvoiceTransID)
        End If
    End Function
    ''' <summary>
    ''' DLInvoice associated with the TransID
    ''' </summary>
    ''' <returns></returns>
    Public Property DepositInvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get

            If Me.DepositInvoiceTransID Is Nothing Then
                ' A getter with a side effect: clearing the key also drops the cached lookup. A
                ' lookup assigned while the key is Nothing is therefore lost on the next read.
                m_DepositInvoiceTransID_DLInvoiceLK = Nothing
            Else
                ' The cached lookup counts as stale when it is missing or its ID no longer matches
                ' DepositInvoiceTransID. The reload runs on a background task and is not awaited,
                ' so this getter returns the instance as it stands. Callers can read the previous
                ' invoice's values until LoadAsync completes.
                If m_DepositInvoiceTransID_DLInvoiceLK Is Nothing OrElse m_DepositInvoiceTransID_DLInvoiceLK.ID <> DepositInvoiceTransID Then
                    Task.Run(async Function() As Task
                                 Await m_DepositInvoiceTransID_DLInvoiceLK?.LoadAsync(DepositInvoiceTransID)
                             End Function)
                End If
            End If
            Return m_DepositInvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' Assigning Nothing only clears the cached lookup. The key and the Modified flags are
            ' left unchanged.
            m_DepositInvoiceTransID_DLInvoiceLK = value
            If m_DepositInvoiceTransID_DLInvoiceLK IsNot Nothing Then
                ' A Nothing key compared with <> gives Nothing rather than True, so the explicit
                ' Is Nothing test is what makes a first assignment copy the lookup's ID into the
                ' key.
                If DepositInvoiceTransID <> m_DepositInvoiceTransID_DLInvoiceLK.ID OrElse DepositInvoiceTransID Is Nothing Then 'Set the Key if it is not equal
                    DepositInvoiceTransID = m_DepositInvoiceTransID_DLInvoiceLK.ID
                    ' When attached, the change is recorded on the owning collection rather than
                    ' on this row, so the collection's save sees it.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

        Public ReadOnly Property DepositInvoiceTransID_DisplayName As String
            Get
                If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
                ' Returns Nothing when there is no deposit invoice key, because the getter then
                ' clears the lookup.
                Return DepositInvoiceTransID_DLInvoiceLK?.DisplayName
            End Get
        End Property
    'DepositInvoiceTransID.TransNo
          <VSEditor("tblDLInvoice","TransNo")> _
    Public ReadOnly Property DepositInvoiceTransID_TransNo As Integer
        Get
            Dim l_DepositInvoiceTransID_TransNo As Integer
            If Bootstrapper.IsDesignMode Then Return 1

            l_DepositInvoiceTransID_TransNo = DepositInvoiceTransID_DLInvoiceLK?.TransNo

            Return l_DepositInvoiceTransID_TransNo
        End Get
    End Property

        Public ReadOnly Property DepositInvoiceTransID_TransNo_Label As String
            Get
                Dim l_Label As String = ""
                If Not UserGetLabelDsc("DepositInvoiceTransID_TransNo", l_Label) Then
                    l_Label = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
                End If
                Return l_Label
            End Get
        End Property
    Public ReadOnly Property DepositInvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayMode
                            ' Display mode hides a transaction number of 0. Edit and other modes
                            ' always show the field.
                            If DepositInvoiceTransID_TransNo = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    'DepositInvoiceTransID.TransDate
          <VSEditor("tblDLInvoice","TransDate")> _
    Public ReadOnly Property DepositInvoiceTransID_TransDate As Date
        Get
            Dim l_DepositInvoiceTransID_TransDate As Date
            ' The design-time sample is a string converted to Date when returned.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            l_DepositInvoiceTransID_TransDate = DepositInvoiceTransID_DLInvoiceLK?.TransDate

            Return l_DepositInvoiceTransID_TransDate
        End Get
    End Property

        Public ReadOnly Property DepositInvoiceTransID_TransDate_Formatted As String
            Get
                Dim l_DepositInvoiceTransID_TransDate As String = ""
                If Not UserGetFormattedValue("DepositInvoiceTransID_TransDate", l_DepositInvoiceTransID_TransDate) Then
                    ' The date uses the UI culture with a two-digit day, an abbreviated month name
                    ' in that culture's language, and a two-digit year.
                    l_DepositInvoiceTransID_TransDate = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DepositInvoiceTransID_TransDate)
                End If
                Return l_DepositInvoiceTransID_TransDate
            End Get
            End Property

        Public ReadOnly Property DepositInvoiceTransID_TransDate_Label As String
            Get
                Dim l_Label As String = ""
                If Not UserGetLabelDsc("DepositInvoiceTransID_TransDate", l_Label) Then
                    l_Label = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
                End If
                Return l_Label
            End Get
        End Property
    Public ReadOnly Property DepositInvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayMode
                            ' #12:00:00 AM# is the default Date. In display mode the field hides
                            ' when the transaction date holds that default.
                            If DepositInvoiceTransID_TransDate = #12:00:00 AM# Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    'DepositInvoiceTransID.Debtor
          <VSEditor("tblDLInvoice","Debtor")> _
    Public ReadOnly Property DepositInvoiceTransID_Debtor As Guid
        Get
            Dim l_DepositInvoiceTransID_Debtor As Guid
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            l_DepositInvoiceTransID_Debtor = DepositInvoiceTransID_DLInvoiceLK?.Debtor

            Return l_DepositInvoiceTransID_Debtor
        End Get
    End Property

        Public ReadOnly Property DepositInvoiceTransID_Debtor_Label As String
            Get
                Dim l_Label As String = ""
                If Not UserGetLabelDsc("DepositInvoiceTransID_Debtor", l_Label) Then
                    l_Label = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
                End If
                Return l_Label
            End Get
        End Property
    Public ReadOnly Property DepositInvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Select Case Me.ViewMode
                        ' Debtor has no empty-value rule either. Under Parent it shows in every
                        ' mode.
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    'DepositInvoiceTransID.TransValue
          <VSEditor("tblDLInvoice","TransValue")> _
    Public ReadOnly Property DepositInvoiceTransID_TransValue As Decimal
        Get
            Dim l_DepositInvoiceTransID_TransValue As Decimal
            If Bootstrapper.IsDesignMode Then Return 1

            l_DepositInvoiceTransID_TransValue = DepositInvoiceTransID_DLInvoiceLK?.TransValue

            Return l_DepositInvoiceTransID_TransValue
        End Get
    End Property

        Public ReadOnly Property DepositInvoiceTransID_TransValue_Formatted As String
            Get
                Dim l_DepositInvoiceTransID_TransValue As String = ""
                If Not UserGetFormattedValue("DepositInvoiceTransID_TransValue", l_DepositInvoiceTransID_TransValue) Then
                    ' "c" formats with the thread's CurrentCulture, not the UI culture used for
                    ' the date. For example, 1234.5 under en-US gives "$1,234.50".
                    l_DepositInvoiceTransID_TransValue = String.Format("{0:c}", DepositInvoiceTransID_TransValue)
                End If
                Return l_DepositInvoiceTransID_TransValue
            End Get
            End Property

        Public ReadOnly Property DepositInvoiceTransID_TransValue_Label As String
            Get
                Dim l_Label As String = ""
                If Not UserGetLabelDsc("DepositInvoiceTransID_TransValue", l_Label) Then
                    l_Label = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
                End If
                Return l_Label
            End Get
        End Property
    Public ReadOnly Property DepositInvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayMode
                            ' Display mode hides a zero value. A negative value is still shown.
                            If DepositInvoiceTransID_TransValue = 0.0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    'DepositInvoiceTransID.PaidValue
          <VSEditor("tblDLInvoice","PaidValue")> _
    Public ReadOnly Property DepositInvoiceTransID_PaidValue As Decimal
        Get
            Dim l_DepositInvoiceTransID_PaidValue As Decimal
            If Bootstrapper.IsDesignMode Then Return 1

            l_DepositInvoiceTransID_PaidValue = DepositInvoiceTransID_DLInvoiceLK?.PaidValue

            Return l_DepositInvoiceTransID_PaidValue
        End Get
    End Property

        Public ReadOnly Property DepositInvoiceTransID_PaidValue_Formatted As String
            Get
                Dim l_DepositInvoiceTransID_PaidValue As String = ""
                If Not UserGetFormattedValue("DepositInvoiceTransID_PaidValue", l_DepositInvoiceTransID_PaidValue) Then
                    ' Same currency rule as TransValue. A paid value of 0 formats as a zero
                    ' amount, such as "$0.00" under en-US.
                    l_DepositInvoiceTransID_PaidValue = String.Format("{0:c}", DepositInvoiceTransID_PaidValue)
                End If
                Return l_DepositInvoiceTransID_PaidValue
            End Get
            End Property

        Public ReadOnly Property DepositInvoiceTransID_PaidValue_Label As String
            Get
                Dim l_Label As String = ""
                If Not UserGetLabelDsc("DepositInvoiceTransID_PaidValue", l_Label) Then
                    l_Label = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
                End If
                Return l_Label
            End Get
        End Property
    Public ReadOnly Property DepositInvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayMode
                            ' Hides a deposit with nothing paid in display mode, even when its
                            ' value is non-zero.
                            If DepositInvoiceTransID_PaidValue = 0.0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    'DepositInvoiceTransID.Status
          <VSEditor("tblDLInvoice","Status",MaxLength:=1)> _
    Public ReadOnly Property DepositInvoiceTransID_Status As String
        Get
            Dim l_DepositInvoiceTransID_Status As String
            ' "D" is one of the status codes handled in DepositInvoiceTransID_Status_Formatted, so
            ' the designer shows "Disputed".
            If Bootstrapper.IsDesignMode Then Return "D"

            l_DepositInvoiceTransID_Status = DepositInvoiceTransID_DLInvoiceLK?.Status

            Return l_DepositInvoiceTransID_Status
        End Get
    End Property

        Public ReadOnly Property DepositInvoiceTransID_Status_Formatted As String
            Get
                Dim l_DepositInvoiceTransID_Status As String = ""
                ' A user-supplied formatted value replaces the built-in status text entirely.
                If Not UserGetFormattedValue("DepositInvoiceTransID_Status", l_DepositInvoiceTransID_Status) Then
                    If DepositInvoiceTransID_Status Is Nothing Then
                        l_DepositInvoiceTransID_Status = ""
                    Else
                        ' The status is a single-character code. The texts here are fixed English
                        ' words and are not passed through XperiosLanguage.
                        Select Case DepositInvoiceTransID_Status
                            Case "D" : l_DepositInvoiceTransID_Status = "Disputed"
                            Case "N" : l_DepositInvoiceTransID_Status = "Normal"
                            Case "P" : l_DepositInvoiceTransID_Status = "Pending"
                            Case "R" : l_DepositInvoiceTransID_Status = "Review"
                            ' Any code other than D, N, P or R shows as empty text rather than the
                            ' raw code.
                            Case Else : l_DepositInvoiceTransID_Status = ""
                        End Select
                    End If
                End If
                Return l_DepositInvoiceTransID_Status
            End Get
            End Property

        Public ReadOnly Property DepositInvoiceTransID_Status_Label As String
            Get
                Dim l_Label As String = ""
                If Not UserGetLabelDsc("DepositInvoiceTransID_Status", l_Label) Then
                    l_Label = XperiosLanguage.GetLanguageString("Status", "Status")
                End If
                Return l_Label
            End Get
        End Property
    Public ReadOnly Property DepositInvoiceTransID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayMode
                            ' A Nothing status also compares equal to "" and so hides the field in
                            ' display mode. An unknown code does not hide it, even though its
                            ' formatted text is empty.
                            If DepositInvoiceTransID_Status = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    'DepositInvoiceTransID.Status Values
          <VSEditor("tblDLInvoice.Status","D")> _
    Public ReadOnly Property DepositInvoiceTransID_Status_Disputed_Visible As Boolean
        Get
            ' Each status value has its own visibility key. Parent leaves it visible in every view
            ' mode.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_Status_Disputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Return True
            End Select
            Return False
        End Get
    End Property
    'DepositInvoiceTransID.Status Values
          <VSEditor("tblDLInvoice.Status","N")> _
    Public ReadOnly Property DepositInvoiceTransID_Status_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_Status_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Return True
            End Select
            Return False
        End Get
    End Property
    'DepositInvoiceTransID.Status Values
          <VSEditor("tblDLInvoice.Status","P")> _
    Public ReadOnly Property DepositInvoiceTransID_Status_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Return True
            End Select
            Return False
        End Get
    End Property
    'DepositInvoiceTransID.Status Values
          <VSEditor("tblDLInvoice.Status","R")> _
    Public ReadOnly Property DepositInvoiceTransID_Status_Review_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_Status_Review")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Return True
            End Select
            Return False
        End Get
    End Property
    'DepositInvoiceTransID.OrderNo
          <VSEditor("tblDLInvoice","OrderNo",MaxLength:=50)> _
    Public ReadOnly Property DepositInvoiceTransID_OrderNo As String
        Get
            Dim l_DepositInvoiceTransID_OrderNo As String
            If Bootstrapper.IsDesignMode Then Return "(OrderNo Value)"

            ' OrderNo is Nothing when there is no lookup. The visibility check below treats that
            ' the same as "".
            l_DepositInvoiceTransID_OrderNo = DepositInvoiceTransID_DLInvoiceLK?.OrderNo

            Return l_DepositInvoiceTransID_OrderNo
        End Get
    End Property

        Public ReadOnly Property DepositInvoiceTransID_OrderNo_Label As String
            Get
                Dim l_Label As String = ""
                If Not UserGetLabelDsc("DepositInvoiceTransID_OrderNo", l_Label) Then
                    l_Label = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
                End If
                Return l_Label
            End Get
        End Property
    Public ReadOnly Property DepositInvoiceTransID_OrderNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayMode
                            If DepositInvoiceTransID_OrderNo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    'DepositInvoiceTransID.InvoiceHeading
          <VSEditor("tblDLInvoice","InvoiceHeading",MaxLength:=255)> _
    Public ReadOnly Property DepositInvoiceTransID_InvoiceHeading As String
        Get
            Dim l_DepositInvoiceTransID_InvoiceHeading As String
            If Bootstrapper.IsDesignMode Then Return "(InvoiceHeading Value)"

            ' InvoiceHeading is Nothing when there is no lookup, and its visibility rule hides it
            ' in display mode.
            l_DepositInvoiceTransID_InvoiceHeading = DepositInvoiceTransID_DLInvoiceLK?.InvoiceHeading

            Return l_DepositInvoiceTransID_InvoiceHeading
        End Get
    End Property

        Public ReadOnly Property DepositInvoiceTransID_InvoiceHeading_Label As String
            Get
                Dim l_Label As String = ""
                If Not UserGetLabelDsc("DepositInvoiceTransID_InvoiceHeading", l_Label) Then
                    l_Label = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
                End If
                Return l_Label
            End Get
        End Property
    Public ReadOnly Property DepositInvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Parent
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayMode
                            If DepositInvoiceTransID_InvoiceHeading = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    'DepositInvoiceTransID.AcademicYear
          <VSEditor("tblDLInvoice","AcademicYear")> _
    Public ReadOnly Property DepositInvoiceTransID_AcademicYear As Guid
        Get
            Dim l_DepositInvoiceTransID_AcademicYear As Guid
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            l_DepositInvoiceTransID_AcademicYear = DepositInvoiceTransID_DLInvoiceLK?.AcademicYear

            Return l_DepositInvoiceTransID_AcademicYear
        End Get
    End Property

End Class
