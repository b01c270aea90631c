Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices
Imports Zendevio.ViewModels
Imports System.ComponentModel.DataAnnotations


Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "Property Bindings"

    Public Overrides Property InvoiceTransID As Guid?
        Get
            ' In the designer a fixed placeholder is returned so bindings render without a
            ' model. Outside it, a loaded ItemModel wins, and the lookup view model is read
            ' only when no ItemModel is set.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If (ItemModel.InvoiceTransID.HasValue) Then
                    Return ItemModel.InvoiceTransID
                Else
                    Return Nothing
                End If
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("InvoiceTransID")
            Else
                ' Default NULL value for PropertyType=uniqueidentifier
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' With no ItemModel the assignment is silently dropped. Values read through
            ' LKExamSessionApplicantViewModel cannot be written back here.
            If ItemModel IsNot Nothing Then
                With ItemModel
                    ' Captured before ChangePropertyValue so that PropertyModified receives
                    ' the value as it was before this assignment.
                    Dim testModified As Guid? = ItemModel.InvoiceTransID
                    If ChangePropertyValue(Of Guid?)(.InvoiceTransID, value, "InvoiceTransID") Then
                        ' Visibility in Details_View depends on whether a value exists, so
                        ' _Visible is re-raised together with the lookup property bound to the
                        ' same ID.
                        RaisePropertyChanged("InvoiceTransID")
                        RaisePropertyChanged("InvoiceTransID_Visible")
                        RaisePropertyChanged("InvoiceTransID_InvoiceTransIDLK")
                    End If
                    ' This runs even when ChangePropertyValue reports no change. Assigning the
                    ' current value therefore still marks the item, this view model and an
                    ' attached parent collection as modified. Property-changed events fire
                    ' only on an actual change.
                    .MarkAsModified()

                    ' The dirty flag is pushed to the parent collection only while this item
                    ' is attached to it.
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("InvoiceTransID", testModified, True)

                End With
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim rtnValue As String = ""
            ' UserGetLabelDsc fills rtnValue when a user label exists. Otherwise the language
            ' string for the key is used, with the English text as its default.
            If Not UserGetLabelDsc("InvoiceTransID", rtnValue) Then
                rtnValue = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return rtnValue
        End Get
    End Property
    Public Overrides Property InvoiceTransID_IsChecked As Boolean
        Get
            Return InvoiceTransID.HasValue
        End Get
        Set(value As Boolean)
            Dim testModified As Boolean = InvoiceTransID.HasValue
            ' Only unchecking changes data. Checking while no ID is set leaves InvoiceTransID
            ' as Nothing, so the checkbox reads False again until an ID is assigned elsewhere.
            If Not value Then
                InvoiceTransID = Nothing
            End If
            RaisePropertyChanged("InvoiceTransID_IsChecked")
            ' Raised every time, even when unchecking a field that was already empty.
            RaisePropertyChanged("InvoiceTransID_Visible")
            PropertyModified("InvoiceTransID_IsChecked", testModified, True)
        End Set
    End Property
    Public Overrides ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Dim rtnValue As Boolean
            ' User code decides first: Hidden or Visible wins outright. With Use_Default,
            ' Details_View hides the field only when it has no value, and every other view
            ' mode shows it. Any other result hides the field.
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
    Public Overrides ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            ' A user-defined tooltip wins. Otherwise the "_ToolTip" language string is used,
            ' and its default is empty, so the field may end up with no tooltip.
            Dim rtnValue As String = UserDefinedToolTip("InvoiceTransID")
            If rtnValue = "" Then
                rtnValue = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "")
            End If
            Return rtnValue
        End Get
    End Property

    Public Overrides Property LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If (ItemModel.LeaveReason.HasValue) Then
                    Return ItemModel.LeaveReason
                Else
                    Return Nothing
                End If
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("LeaveReason")
            Else
                ' Default NULL value for PropertyType=uniqueidentifier
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                With ItemModel
                    Dim testModified As Guid? = ItemModel.LeaveReason
                    If ChangePropertyValue(Of Guid?)(.LeaveReason, value, "LeaveReason") Then
                        RaisePropertyChanged("LeaveReason")
                        RaisePropertyChanged("LeaveReason_Visible")
                        RaisePropertyChanged("LeaveReason_LeaveReasonLK")
                    End If
                    .MarkAsModified()

                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("LeaveReason", testModified, True)

                End With
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveReason_Label As String
        Get
            Dim rtnValue As String = ""
            If Not UserGetLabelDsc("LeaveReason", rtnValue) Then
                rtnValue = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return rtnValue
        End Get
    End Property
    Public Overrides Property LeaveReason_IsChecked As Boolean
        Get
            ' The checked state is derived from whether LeaveReason holds a value. No separate
            ' flag is stored.
            Return LeaveReason.HasValue
        End Get
        Set(value As Boolean)
            Dim testModified As Boolean = LeaveReason.HasValue
            If Not value Then
                LeaveReason = Nothing
            ElseIf AvailableLeaveReasonLK.Count = 0 Then
                DisplayMessage("Select " & LeaveReason_Label, "No 'Leave Reasons' found. Please close this form and define at least one 'Leave Reason' in order to select this option")
            Else
                ' Checking picks the first available leave reason as the value. A reason that
                ' is already set is replaced by that first entry too.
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
    Public Overrides ReadOnly Property LeaveReason_ToolTip As String
        Get
            ' Only a user-defined tooltip is shown for this field. No language-string lookup
            ' is made when it is empty.
            Dim rtnValue As String = UserDefinedToolTip("LeaveReason")
            If rtnValue = "" Then
                rtnValue = ""
            End If
            Return rtnValue
        End Get
    End Property

    Public Overrides Property LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LeaveReasonInfo
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of String)("LeaveReasonInfo")
            Else
                ' Null default for PropertyType=text
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so this field can only be emptied by assigning an
            ' empty string. It can never be reset to Nothing through this setter.
            If (Not value Is Nothing) AndAlso ItemModel IsNot Nothing Then
                With ItemModel
                    Dim testModified As String = ItemModel.LeaveReasonInfo
                    If ChangePropertyValue(Of String)(.LeaveReasonInfo, value, "LeaveReasonInfo") Then
                        RaisePropertyChanged("LeaveReasonInfo")
                    End If
                    .MarkAsModified()

                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("LeaveReasonInfo", testModified, True)

                End With
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Dim rtnValue As String = ""
            If Not UserGetLabelDsc("LeaveReasonInfo", rtnValue) Then
                rtnValue = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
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
                        ' In Visual Basic, comparing Nothing with "" yields True. Both a null
                        ' and an empty note therefore hide the field in Details_View.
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
    Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip As String
        Get
            Dim rtnValue As String = UserDefinedToolTip("LeaveReasonInfo")
            If rtnValue = "" Then
                rtnValue = ""
            End If
            Return rtnValue
        End Get
    End Property

    Public ReadOnly Property LeaveRequestDate_Formatted() As String
        Get
            Dim rtnValue As String = ""
            If Not UserGetFormattedValue("LeaveRequestDate", rtnValue) Then
                If LeaveRequestDate.HasValue Then
                    ' Uses the current UI culture with a two-digit day, the abbreviated month
                    ' name and a two-digit year, joined by hyphens. No date gives an empty
                    ' string. A format supplied through UserGetFormattedValue takes
                    ' precedence.
                    rtnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestDate)
                End If
            End If
            Return rtnValue
        End Get
    End Property
    Public Overrides Property LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If (ItemModel.LeaveRequestDate.HasValue) Then
                    Return ItemModel.LeaveRequestDate
                Else
                    Return Nothing
                End If
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Date?)("LeaveRequestDate")
            Else
                ' Default NULL value for PropertyType=datetime
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                With ItemModel
                    Dim testModified As Date? = ItemModel.LeaveRequestDate
                    If ChangePropertyValue(Of Date?)(.LeaveRequestDate, value, "LeaveRequestDate") Then
                        RaisePropertyChanged("LeaveRequestDate")
                        ' The formatted text and the visibility both derive from the date, so
                        ' they are re-raised with it.
                        RaisePropertyChanged("LeaveRequestDate_Formatted")
                        RaisePropertyChanged("LeaveRequestDate_Visible")
                    End If
                    .MarkAsModified()

                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("LeaveRequestDate", testModified, True)

                End With
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim rtnValue As String = ""
            If Not UserGetLabelDsc("LeaveRequestDate", rtnValue) Then
                rtnValue = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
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
            ' Checking always writes today's local date with the time part removed, replacing
            ' any date already set. Unchecking writes Nothing. The old HasValue is captured
            ' first so PropertyModified records whether a date existed before.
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
    Public Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim rtnValue As String = UserDefinedToolTip("LeaveRequestDate")
            If rtnValue = "" Then
                rtnValue = XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "")
            End If
            Return rtnValue
        End Get
    End Property

    Public Overrides Property LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LeaveRequestInfo
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of String)("LeaveRequestInfo")
            Else
                ' Null default for PropertyType=text
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with LeaveReasonInfo, Nothing is ignored and only a non-null string reaches
            ' the model.
            If (Not value Is Nothing) AndAlso ItemModel IsNot Nothing Then
                With ItemModel
                    Dim testModified As String = ItemModel.LeaveRequestInfo
                    If ChangePropertyValue(Of String)(.LeaveRequestInfo, value, "LeaveRequestInfo") Then
                        RaisePropertyChanged("LeaveRequestInfo")
                    End If
                    .MarkAsModified()

                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("LeaveRequestInfo", testModified, True)

                End With
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim rtnValue As String = ""
            If Not UserGetLabelDsc("LeaveRequestInfo", rtnValue) Then
                rtnValue = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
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
    Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim rtnValue As String = UserDefinedToolTip("LeaveRequestInfo")
            If rtnValue = "" Then
                rtnValue = ""
            End If
            Return rtnValue
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_Formatted() As String
        Get
            Dim rtnValue As String = ""
            If Not UserGetFormattedValue("MultiDiscount", rtnValue) Then
                ' "{0:c}" uses the thread's current culture, not the UI culture used for
                ' LeaveRequestDate. For example, 12.5 gives "$12.50" under en-US and "£12.50"
                ' under en-GB, so the symbol follows the culture, not the data.
                rtnValue = String.Format("{0:c}", MultiDiscount)
            End If
            Return rtnValue
        End Get
    End Property
    ''' <summary>
    ''' Decimal is not nullable, so the final fallback returns 0 rather than null. A missing
    ''' value cannot be told apart from a zero discount, and in Details_View both hide the
    ''' field.
    ''' </summary>
    Public Overrides Property MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MultiDiscount
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("MultiDiscount")
            Else
                ' Null default for PropertyType=Money
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                With ItemModel
                    Dim testModified As Decimal = ItemModel.MultiDiscount
                    If ChangePropertyValue(Of Decimal)(.MultiDiscount, value, "MultiDiscount") Then
                        RaisePropertyChanged("MultiDiscount")
                        RaisePropertyChanged("MultiDiscount_Formatted")
                    End If
                    .MarkAsModified()

                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("MultiDiscount", testModified, True)

                End With
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property MultiDiscount_Label As String
        Get
            Dim rtnValue As String = ""
            If Not UserGetLabelDsc("MultiDiscount", rtnValue) Then
                rtnValue = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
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
                        ' This is an exact zero test. A zero discount, including the 0
                        ' returned when nothing is loaded, hides the field in Details_View.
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
    Public Overrides ReadOnly Property MultiDiscount_ToolTip As String
        Get
            Dim rtnValue As String = UserDefinedToolTip("MultiDiscount")
            If rtnValue = "" Then
                rtnValue = ""
            End If
            Return rtnValue
        End Get
    End Property

    Public Overrides Property MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MultiDiscountType
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of String)("MultiDiscountType")
            Else
                ' Null default for PropertyType=text
                Return Nothing
            End If
        End Get
        Set(value As String)
            If (Not value Is Nothing) AndAlso ItemModel IsNot Nothing Then
                With ItemModel
                    Dim testModified As String = ItemModel.MultiDiscountType
                    If ChangePropertyValue(Of String)(.MultiDiscountType, value, "MultiDiscountType") Then
                        RaisePropertyChanged("MultiDiscountType")
                    End If
                    .MarkAsModified()

                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("MultiDiscountType", testModified, True)

                End With
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property MultiDiscountType_Label As String
        Get
            Dim rtnValue As String = ""
            If Not UserGetLabelDsc("MultiDiscountType", rtnValue) Then
                rtnValue = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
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
    Public Overrides ReadOnly Property MultiDiscountType_ToolTip As String
        Get
            Dim rtnValue As String = UserDefinedToolTip("MultiDiscountType")
            If rtnValue = "" Then
                rtnValue = ""
            End If
            Return rtnValue
        End Get
    End Property

    Public ReadOnly Property MultiDiscountValue_Formatted() As String
        Get
            Dim rtnValue As String = ""
            If Not UserGetFormattedValue("MultiDiscountValue", rtnValue) Then
                ' No format specifier is given, so the Single appears in default general form
                ' for the current culture. For example, 0.25 shows as "0.25" and zero shows as
                ' "0".
                rtnValue = String.Format("{0}", MultiDiscountValue)
            End If
            Return rtnValue
        End Get
    End Property
    ''' <summary>
    ''' Single is not nullable, so the final fallback returns 0. As with MultiDiscount, missing
    ''' data and a zero value look the same.
    ''' </summary>
    Public Overrides Property MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MultiDiscountValue
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Single)("MultiDiscountValue")
            Else
                ' NULL default for PropertyType=float
                Return Nothing
            End If
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                With ItemModel
                    Dim testModified As Single = ItemModel.MultiDiscountValue
                    If ChangePropertyValue(Of Single)(.MultiDiscountValue, value, "MultiDiscountValue") Then
                        RaisePropertyChanged("MultiDiscountValue")
                        RaisePropertyChanged("MultiDiscountValue_Formatted")
                    End If
                    .MarkAsModified()

                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("MultiDiscountValue", testModified, True)

                End With
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property MultiDiscountValue_Label As String
        Get
            Dim rtnValue As String = ""
            If Not UserGetLabelDsc("MultiDiscountValue", rtnValue) Then
                rtnValue = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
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
                        ' This compares a Single exactly with 0. Any nonzero value, however
                        ' small, keeps the field visible in Details_View.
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
