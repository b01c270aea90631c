' Supplies the data-binding members for an exam session applicant: checkbox toggles, visibility
' flags and display strings for the invoice transaction, leave reason, leave request and
' multi-discount fields. Each _IsChecked getter reports whether its underlying nullable value is
' set. Each setter clears or seeds that value, raises change notifications for both the checkbox
' and its paired _Visible property, then calls PropertyModified with the earlier HasValue state
' and True. Every _Visible property asks UserCodeCheckVisibility first and applies its own default
' rule only for Use_Default. Each _Formatted property lets UserGetFormattedValue supply the text
' before falling back to its own formatting.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices
Imports Zendevio.ViewModels
Imports System.ComponentModel.DataAnnotations


Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class ExamSessionApplicantViewModel


#Region "Property Bindings"

    ''' <summary>
    ''' The checked state has no backing flag and is derived from whether InvoiceTransID holds a
    ''' value. Setting it to True assigns nothing, so the getter keeps returning False until
    ''' InvoiceTransID is given a value elsewhere.
    ''' </summary>
    Public Overrides Property InvoiceTransID_IsChecked As Boolean
        Get
            Return InvoiceTransID.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change so that PropertyModified receives the state the value had
            ' before this assignment.
            Dim testModified As Boolean = InvoiceTransID.HasValue
            If Not value Then
                InvoiceTransID = Nothing
            End If
            RaisePropertyChanged("InvoiceTransID_IsChecked")
            ' The visibility notification is needed because, in Details_View under the default
            ' rule, visibility depends on InvoiceTransID.HasValue.
            RaisePropertyChanged("InvoiceTransID_Visible")
            PropertyModified("InvoiceTransID_IsChecked", testModified, True)
        End Set
    End Property
    Public Overrides ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Dim rtnValue As Boolean
            ' Hidden and Visible overrides win outright, and any enum value not listed hides the
            ' field. Under Use_Default, Details_View shows the field only when it has a value, and
            ' every other view mode shows it. For example, in Details_View with InvoiceTransID
            ' Nothing the result is False, while in any other mode it is True.
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    rtnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    rtnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details_View Then
                        If Not (InvoiceTransID.HasValue) Then
                            rtnValue = False
                        Else
                            rtnValue = True
                        End If
                    Else
                        rtnValue = True
                    End If
                Case Else
                    rtnValue = False
            End Select
            Return rtnValue
        End Get
    End Property

    Public Overrides Property LeaveReason_IsChecked As Boolean
        Get
            Return LeaveReason.HasValue
        End Get
        Set(value As Boolean)
            ' As with the other toggles, the earlier HasValue state is recorded before LeaveReason
            ' may be cleared or seeded.
            Dim testModified As Boolean = LeaveReason.HasValue
            If Not value Then
                LeaveReason = Nothing
            ElseIf AvailableLeaveReasonLK.Count = 0 Then
                DisplayMessage("Select " & LeaveReason_Label, "No 'Leave Reasons' found. Please close this form and define at least one 'Leave Reason' in order to select this option")
            Else
                ' Checking the box preselects the first available lookup entry. Its notification
                ' is raised explicitly so that a bound selector shows the new choice.
                LeaveReason_LeaveReasonLK = AvailableLeaveReasonLK.Item(0)
                RaisePropertyChanged("LeaveReason_LeaveReasonLK")
            End If
            RaisePropertyChanged("LeaveReason_IsChecked")
            RaisePropertyChanged("LeaveReason_Visible")
            PropertyModified("LeaveReason_IsChecked", testModified, True)
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveReason_Visible As Boolean
        Get
            Dim rtnValue As Boolean
            Select Case UserCodeCheckVisibility("LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    rtnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    rtnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details_View Then
                        If Not (LeaveReason.HasValue) Then
                            rtnValue = False
                        Else
                            rtnValue = True
                        End If
                    Else
                        rtnValue = True
                    End If
                Case Else
                    rtnValue = False
            End Select
            Return rtnValue
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReasonInfo_Visible As Boolean
        Get
            Dim rtnValue As Boolean
            Select Case UserCodeCheckVisibility("LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    rtnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    rtnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details_View Then
                        ' VB string equality treats Nothing as equal to "", so both a null and an
                        ' empty LeaveReasonInfo hide the field in Details_View.
                        If LeaveReasonInfo = "" Then
                            rtnValue = False
                        Else
                            rtnValue = True
                        End If
                    Else
                        rtnValue = True
                    End If
                Case Else
                    rtnValue = False
            End Select
            Return rtnValue
        End Get
    End Property

    ''' <summary>
    ''' Read-only display text for LeaveRequestDate. When UserGetFormattedValue returns False, the
    ''' fallback is used, and a missing date yields an empty string.
    ''' </summary>
    Public ReadOnly Property LeaveRequestDate_Formatted() As String
        Get
            Dim rtnValue As String = ""
            If Not UserGetFormattedValue("LeaveRequestDate", rtnValue) Then
                If LeaveRequestDate.HasValue Then
                    ' Formats the date as a two-digit day, the abbreviated month name in the
                    ' current UI culture, and a two-digit year, separated by hyphens.
                    rtnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestDate)
                End If
            End If
            Return rtnValue
        End Get
    End Property
    Public Overrides Property LeaveRequestDate_IsChecked As Boolean
        Get
            Return LeaveRequestDate.HasValue
        End Get
        Set(value As Boolean)
            Dim testModified As Boolean = LeaveRequestDate.HasValue
            ' Checking the box always overwrites any existing date with today's date, with the
            ' time part stripped. Unchecking sets the date to Nothing. This differs from
            ' InvoiceTransID_IsChecked, which never assigns a value when checked.
            LeaveRequestDate = If(value, New Date?(DateTime.Now.Date), Nothing)
            RaisePropertyChanged("LeaveRequestDate_IsChecked")
            RaisePropertyChanged("LeaveRequestDate_Visible")
            PropertyModified("LeaveRequestDate_IsChecked", testModified, True)
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            Dim rtnValue As Boolean
            Select Case UserCodeCheckVisibility("LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    rtnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    rtnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details_View Then
                        If Not (LeaveRequestDate.HasValue) Then
                            rtnValue = False
                        Else
                            rtnValue = True
                        End If
                    Else
                        rtnValue = True
                    End If
                Case Else
                    rtnValue = False
            End Select
            Return rtnValue
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            Dim rtnValue As Boolean
            Select Case UserCodeCheckVisibility("LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    rtnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    rtnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details_View Then
                        ' As with LeaveReasonInfo, a Nothing or empty LeaveRequestInfo counts as
                        ' empty under the Details_View default.
                        If LeaveRequestInfo = "" Then
                            rtnValue = False
                        Else
                            rtnValue = True
                        End If
                    Else
                        rtnValue = True
                    End If
                Case Else
                    rtnValue = False
            End Select
            Return rtnValue
        End Get
    End Property

    ''' <summary>
    ''' MultiDiscount is treated as non-nullable here, so the fallback always produces text, even
    ''' for zero.
    ''' </summary>
    Public ReadOnly Property MultiDiscount_Formatted() As String
        Get
            Dim rtnValue As String = ""
            If Not UserGetFormattedValue("MultiDiscount", rtnValue) Then
                ' The currency format uses the thread's current culture, not the UI culture used
                ' for LeaveRequestDate. For example, 12.5 becomes "$12.50" under en-US.
                rtnValue = String.Format("{0:c}", MultiDiscount)
            End If
            Return rtnValue
        End Get
    End Property
    Public Overrides ReadOnly Property MultiDiscount_Visible As Boolean
        Get
            Dim rtnValue As Boolean
            Select Case UserCodeCheckVisibility("MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    rtnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    rtnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details_View Then
                        ' In Details_View a zero discount counts as empty and is hidden, while in
                        ' other view modes it stays visible so it can be edited.
                        If MultiDiscount = 0 Then
                            rtnValue = False
                        Else
                            rtnValue = True
                        End If
                    Else
                        rtnValue = True
                    End If
                Case Else
                    rtnValue = False
            End Select
            Return rtnValue
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_Visible As Boolean
        Get
            Dim rtnValue As Boolean
            Select Case UserCodeCheckVisibility("MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    rtnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    rtnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details_View Then
                        ' A Nothing or empty MultiDiscountType both hide the field under the
                        ' Details_View default.
                        If MultiDiscountType = "" Then
                            rtnValue = False
                        Else
                            rtnValue = True
                        End If
                    Else
                        rtnValue = True
                    End If
                Case Else
                    rtnValue = False
            End Select
            Return rtnValue
        End Get
    End Property

    Public ReadOnly Property MultiDiscountValue_Formatted() As String
        Get
            Dim rtnValue As String = ""
            If Not UserGetFormattedValue("MultiDiscountValue", rtnValue) Then
                ' Plain "{0}" formatting uses the value's default string form in the current
                ' culture, with no currency symbol, unlike MultiDiscount_Formatted.
                rtnValue = String.Format("{0}", MultiDiscountValue)
            End If
            Return rtnValue
        End Get
    End Property
    Public Overrides ReadOnly Property MultiDiscountValue_Visible As Boolean
        Get
            Dim rtnValue As Boolean
            Select Case UserCodeCheckVisibility("MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    rtnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    rtnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details_View Then
                        ' As with MultiDiscount, a zero MultiDiscountValue is hidden only in
                        ' Details_View when no override applies.
                        If MultiDiscountValue = 0 Then
                            rtnValue = False
                        Else
                            rtnValue = True
                        End If
                    Else
                        rtnValue = True
                    End If
                Case Else
                    rtnValue = False
            End Select
            Return rtnValue
        End Get
    End Property
#End Region




End Class
