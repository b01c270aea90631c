' Exposes the tuition applicant's interest, leave, ledger, discount and narrative fields to
' data-bound views; most of them override PupilActivityViewModel members. Each getter reads from
' ItemModel when one is present. Otherwise it asks LKTuitionApplicantViewModel for the value by
' field name, and it returns fixed sample values while Bootstrapper reports design mode. Setters
' write only into ItemModel, raise notifications for the property and the _Formatted, _Visible or
' lookup properties derived from it, flag the model, the view model and any attached parent
' collection as modified, and pass the old value to PropertyModified. Labels and tooltips let user
' hooks win before falling back to language strings keyed by field name.
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models.PupilActivityModel
Imports Tortenix.Xperios.ViewModels.TuitionCourseApplicantViewModel

 
Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


#Region " Properties "

#Region "Interest Source"

    ''' <summary>
    ''' Getter precedence is fixed: design mode first, then ItemModel, then the lookup view model,
    ''' then Nothing. The setter only touches ItemModel.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "InterestSource")>
    Public Overrides Property InterestSource As System.Nullable(Of System.Guid)
        Get
            ' Design mode short-circuits every data source so designers can render the field
            ' without a loaded record.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When ItemModel exists it is the only source. A null field here returns Nothing and
            ' never falls through to LKTuitionApplicantViewModel.
            If Not ItemModel Is Nothing Then
                If ItemModel.InterestSource Is Nothing = False Then
                    Return ItemModel.InterestSource
                Else
                    Return Nothing
                End If
            End If
            ' Fallback read by string key, so the key must match the field name exactly or the
            ' value will not be found.
            If Not LKTuitionApplicantViewModel Is Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of System.Nullable(Of System.Guid))("InterestSource")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' The setter never writes to LKTuitionApplicantViewModel, so an assignment made while
            ' ItemModel is Nothing is dropped without any notification or modified flag.
            If Not ItemModel Is Nothing Then
                ' Captured before ChangePropertyValue runs so that PropertyModified receives the
                ' pre-change value rather than the new one.
                Dim old = ItemModel.InterestSource
                ' ChangePropertyValue's Boolean result gates only the notifications. Raising the
                ' _LK name as well keeps any bound lookup display in step with the new Guid.
                If ChangePropertyValue(Of System.Nullable(Of System.Guid))(ItemModel.InterestSource, value, "InterestSource") Then
                    RaisePropertyChanged("InterestSource")
                    RaisePropertyChanged("InterestSource_Visible")
                    RaisePropertyChanged("InterestSource_InterestSourceLK")
                End If
                ' This bookkeeping runs on every assignment inside the ItemModel branch, even when
                ' ChangePropertyValue reports no change. Re-assigning the same value therefore
                ' still marks the record modified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached to it; a
                ' detached item changes only its own state.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Called last, after the model and the view model have both been flagged, with the
                ' value captured before the change.
                PropertyModified("InterestSource", old, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label text comes from a user-supplied description when one exists, otherwise from the
    ''' language table.
    ''' </summary>
    Public Overrides ReadOnly Property InterestSource_Label As String
        Get
            Dim ret = ""
            ' UserGetLabelDsc fills ret and returns True when a user label applies. On False the
            ' language string keyed by the field name is used, with the English text as its
            ' default.
            If Not UserGetLabelDsc("InterestSource", ret) Then ret = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Tooltip resolution follows the same user-first, language-table-second order as the label.
    ''' </summary>
    Public Overrides ReadOnly Property InterestSource_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("InterestSource")
            ' In Visual Basic, comparing with "" is also True for Nothing, so a missing user
            ' tooltip falls back the same way as a blank one.
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("InterestSource_ToolTip", "Enter Interest Source")
            Return ret
        End Get
    End Property

#End Region


#Region "Last Connection Request"

    ''' <summary>
    ''' Read-only display text for the date, with no setter; bindings learn of changes because the
    ''' LastConnectionRequest setter raises this name.
    ''' </summary>
    Public ReadOnly Property LastConnectionRequest_Formatted As String
        Get
            Dim ret As String = ""
            ' A user hook may supply the formatted text. The built-in format below is used only
            ' when the hook declines.
            If Not UserGetFormattedValue("LastConnectionRequest", ret) Then
                ' A null date leaves ret empty, so the view shows blank text rather than a default
                ' date.
                If Me.LastConnectionRequest Is Nothing = False Then
                    ' The pattern gives a two-digit day, the month abbreviation of the current UI
                    ' culture and a two-digit year, separated by hyphens. Time of day is never
                    ' shown.
                    ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LastConnectionRequest)
                End If
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Unlike most properties here this one has no Overrides, so it is introduced at this level and
    ''' its companions below are ordinary members.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LastConnectionRequest")>
    Public Property LastConnectionRequest As System.Nullable(Of System.DateTime)
        Get
            ' Fixed sample date for design mode only, parsed by CDate from a literal.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Not ItemModel Is Nothing Then
                If ItemModel.LastConnectionRequest Is Nothing = False Then
                    Return ItemModel.LastConnectionRequest
                Else
                    Return Nothing
                End If
            End If
            If Not LKTuitionApplicantViewModel Is Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of System.Nullable(Of System.DateTime))("LastConnectionRequest")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            If Not ItemModel Is Nothing Then
                Dim old = ItemModel.LastConnectionRequest
                ' _Formatted and _Visible both derive from this value, so they are refreshed with
                ' it. _IsChecked is raised by its own setter instead.
                If ChangePropertyValue(Of System.Nullable(Of System.DateTime))(ItemModel.LastConnectionRequest, value, "LastConnectionRequest") Then
                    RaisePropertyChanged("LastConnectionRequest")
                    RaisePropertyChanged("LastConnectionRequest_Formatted")
                    RaisePropertyChanged("LastConnectionRequest_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LastConnectionRequest", old, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LastConnectionRequest_Label As String
        Get
            Dim ret = ""
            If Not UserGetLabelDsc("LastConnectionRequest", ret) Then ret = XperiosLanguage.GetLanguageString("LastConnectionRequest", "Last Connection Request")
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of the date: checked whenever a date is stored, whatever date it is.
    ''' </summary>
    Public Property LastConnectionRequest_IsChecked As Boolean
        Get
            Return Me.LastConnectionRequest Is Nothing = False
        End Get
        Set(ByVal value As Boolean)
            ' Starts as Nothing so that unchecking clears the stored date.
            Dim val As System.Nullable(Of System.DateTime) = Nothing
            ' The old value is recorded as a Boolean, matching what this property exposes, not the
            ' previous date.
            Dim old = Me.LastConnectionRequest Is Nothing = False
            If value = True Then
                ' Checking stamps today's date with the time stripped, replacing any date already
                ' stored, even if the box was already checked.
                val = DateTime.Now.Date
            End If
            ' Assigns through the property setter so its notifications and modified bookkeeping
            ' run too. Without ItemModel nothing is stored, yet the notifications below are still
            ' raised.
            Me.LastConnectionRequest = val
            RaisePropertyChanged("LastConnectionRequest_IsChecked")
            RaisePropertyChanged("LastConnectionRequest_Visible")
            PropertyModified("LastConnectionRequest_IsChecked", old, True)
        End Set
    End Property
    ''' <summary>
    ''' Visibility is decided by the user hook first, and by the built-in rule only when the hook
    ''' returns Notspecified.
    ''' </summary>
    Public ReadOnly Property LastConnectionRequest_Visible As Boolean
        Get
            ' UserCodeCheckVisibility returns a CheckVisibilityEnum; Hide and Show are final
            ' answers.
            Select Case UserCodeCheckVisibility("LastConnectionRequest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewAll mode an empty date is hidden, so read-only listings show only
                    ' filled fields. Every other view mode shows the field even when it is empty.
                    If Me.ViewMode = ViewViewModelEnum.ViewAll Then
                        If Me.LastConnectionRequest Is Nothing = False Then Return True
                        Return False
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an enum value not handled by the Select Case above, which hides the
            ' field.
            Return False
        End Get
    End Property
    Public ReadOnly Property LastConnectionRequest_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("LastConnectionRequest")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("LastConnectionRequest_ToolTip", "Enter Last Connection Request")
            Return ret
        End Get
    End Property

#End Region


#Region "LeaveReason"

    ''' <summary>
    ''' XmlIgnore keeps this Guid out of XmlSerializer output. The other public read/write
    ''' properties in this class carry no such attribute.
    ''' </summary>
    <XmlIgnore()>
    <VSEditor("tblTuitionApplicant", "LeaveReason", True)>
    Public Overrides Property LeaveReason As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                If ItemModel.LeaveReason Is Nothing = False Then
                    Return ItemModel.LeaveReason
                Else
                    Return Nothing
                End If
            End If
            If Not LKTuitionApplicantViewModel Is Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of System.Nullable(Of System.Guid))("LeaveReason")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Not ItemModel Is Nothing Then
                Dim old = ItemModel.LeaveReason
                ' On a real change, _Visible and the LeaveReason_LeaveReasonLK lookup name are
                ' refreshed together with the Guid.
                If ChangePropertyValue(Of System.Nullable(Of System.Guid))(ItemModel.LeaveReason, value, "LeaveReason") Then
                    RaisePropertyChanged("LeaveReason")
                    RaisePropertyChanged("LeaveReason_Visible")
                    RaisePropertyChanged("LeaveReason_LeaveReasonLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LeaveReason", old, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveReason_Label As String
        Get
            Dim ret = ""
            If Not UserGetLabelDsc("LeaveReason", ret) Then ret = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            Return ret
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveReason_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("LeaveReason")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("LeaveReason_ToolTip", "Enter Leave Reason")
            Return ret
        End Get
    End Property

#End Region

#Region "LeaveReasonInfo"

    ''' <summary>
    ''' For strings the getter returns the model value as is, including Nothing, so no separate null
    ''' branch is needed.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReasonInfo")>
    Public Overrides Property LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            If Not ItemModel Is Nothing Then
                Return ItemModel.LeaveReasonInfo
            End If
            If Not LKTuitionApplicantViewModel Is Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("LeaveReasonInfo")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored completely: the stored text, notifications and modified
            ' flags are left untouched. To clear the field, assign an empty string.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                Dim old = ItemModel.LeaveReasonInfo
                ' Only this property's own name is raised, because no derived display property
                ' depends on it.
                If ChangePropertyValue(Of String)(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
                    RaisePropertyChanged("LeaveReasonInfo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LeaveReasonInfo", old, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Dim ret = ""
            If Not UserGetLabelDsc("LeaveReasonInfo", ret) Then ret = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            Return ret
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("LeaveReasonInfo")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("LeaveReasonInfo_ToolTip", "Enter Leave Reason Info")
            Return ret
        End Get
    End Property

#End Region

#Region "LeaveRequestDate"

    ''' <summary>
    ''' Follows the same read precedence and modified bookkeeping as InterestSource, for a nullable
    ''' date.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public Overrides Property LeaveRequestDate As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Not ItemModel Is Nothing Then
                If ItemModel.LeaveRequestDate Is Nothing = False Then
                    Return ItemModel.LeaveRequestDate
                Else
                    Return Nothing
                End If
            End If
            If Not LKTuitionApplicantViewModel Is Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of System.Nullable(Of System.DateTime))("LeaveRequestDate")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            If Not ItemModel Is Nothing Then
                Dim old = ItemModel.LeaveRequestDate
                ' A real change also refreshes LeaveRequestDate_Formatted and
                ' LeaveRequestDate_Visible, which derive from this date.
                If ChangePropertyValue(Of System.Nullable(Of System.DateTime))(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
                    RaisePropertyChanged("LeaveRequestDate")
                    RaisePropertyChanged("LeaveRequestDate_Formatted")
                    RaisePropertyChanged("LeaveRequestDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LeaveRequestDate", old, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim ret = ""
            ' Falls back to the language entry keyed "LeaveRequestDate" when no user label
            ' description is supplied.
            If Not UserGetLabelDsc("LeaveRequestDate", ret) Then ret = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            Return ret
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("LeaveRequestDate")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "Enter Leave Request Date")
            Return ret
        End Get
    End Property

#End Region

#Region "LeaveRequestInfo"

    <VSEditor("tblTuitionApplicant", "LeaveRequestInfo")>
    Public Overrides Property LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            If Not ItemModel Is Nothing Then
                Return ItemModel.LeaveRequestInfo
            End If
            If Not LKTuitionApplicantViewModel Is Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("LeaveRequestInfo")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' As with LeaveReasonInfo, Nothing is rejected here, so bound text controls can clear
            ' the field only with an empty string.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                Dim old = ItemModel.LeaveRequestInfo
                If ChangePropertyValue(Of String)(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then
                    RaisePropertyChanged("LeaveRequestInfo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LeaveRequestInfo", old, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim ret = ""
            If Not UserGetLabelDsc("LeaveRequestInfo", ret) Then ret = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            Return ret
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("LeaveRequestInfo")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("LeaveRequestInfo_ToolTip", "Enter Leave Request Info")
            Return ret
        End Get
    End Property

#End Region

#Region "Leave Request Notification Date"

    ''' <summary>
    ''' Same nullable-date pattern as LeaveRequestDate, stored in its own model field.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
    Public Overrides Property LeaveRequestNotificationDate As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Not ItemModel Is Nothing Then
                If ItemModel.LeaveRequestNotificationDate Is Nothing = False Then
                    Return ItemModel.LeaveRequestNotificationDate
                Else
                    Return Nothing
                End If
            End If
            If Not LKTuitionApplicantViewModel Is Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of System.Nullable(Of System.DateTime))("LeaveRequestNotificationDate")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            If Not ItemModel Is Nothing Then
                Dim old = ItemModel.LeaveRequestNotificationDate
                If ChangePropertyValue(Of System.Nullable(Of System.DateTime))(ItemModel.LeaveRequestNotificationDate, value, "LeaveRequestNotificationDate") Then
                    RaisePropertyChanged("LeaveRequestNotificationDate")
                    ' Refreshes the _Formatted and _Visible names so that dependent bindings
                    ' re-read after a real change.
                    RaisePropertyChanged("LeaveRequestNotificationDate_Formatted")
                    RaisePropertyChanged("LeaveRequestNotificationDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LeaveRequestNotificationDate", old, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveRequestNotificationDate_Label As String
        Get
            Dim ret = ""
            ' Its default English label is the single word "Notification" rather than the spaced
            ' field name used by the other labels.
            If Not UserGetLabelDsc("LeaveRequestNotificationDate", ret) Then ret = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            Return ret
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveRequestNotificationDate_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("LeaveRequestNotificationDate")
            ' Its default tooltip describes the date instead of the "Enter ..." wording used
            ' elsewhere.
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate_ToolTip", "Date the leave request was made")
            Return ret
        End Get
    End Property

#End Region

#Region "LedgerCode"

    ''' <summary>
    ''' Guid lookup key, handled like InterestSource. Its own _LedgerCodeLK name is raised so that
    ''' the bound lookup text updates too.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LedgerCode", True)>
    Public Overrides Property LedgerCode As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                If ItemModel.LedgerCode Is Nothing = False Then
                    Return ItemModel.LedgerCode
                Else
                    Return Nothing
                End If
            End If
            If Not LKTuitionApplicantViewModel Is Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of System.Nullable(Of System.Guid))("LedgerCode")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Not ItemModel Is Nothing Then
                Dim old = ItemModel.LedgerCode
                If ChangePropertyValue(Of System.Nullable(Of System.Guid))(ItemModel.LedgerCode, value, "LedgerCode") Then
                    RaisePropertyChanged("LedgerCode")
                    RaisePropertyChanged("LedgerCode_Visible")
                    ' Without this notification, a lookup control bound to the _LK name would keep
                    ' showing the previous ledger entry.
                    RaisePropertyChanged("LedgerCode_LedgerCodeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LedgerCode", old, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LedgerCode_Label As String
        Get
            Dim ret = ""
            If Not UserGetLabelDsc("LedgerCode", ret) Then ret = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return ret
        End Get
    End Property
    Public Overrides ReadOnly Property LedgerCode_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("LedgerCode")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("LedgerCode_ToolTip", "Enter Ledger Code")
            Return ret
        End Get
    End Property

#End Region

#Region "MultiDiscount"

    ''' <summary>
    ''' Decimal is a value type, so there is no null state. A record always carries a number, and an
    ''' absent source yields zero.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "MultiDiscount", True)>
    Public Overrides Property MultiDiscount As Decimal
        Get
            ' Design mode shows the value 1 so that numeric formatting is visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            If Not ItemModel Is Nothing Then
                Return ItemModel.MultiDiscount
            End If
            If Not LKTuitionApplicantViewModel Is Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Decimal)("MultiDiscount")
            End If
            ' For a Decimal, Visual Basic converts Nothing to zero, so with neither ItemModel nor
            ' the lookup view model this getter returns 0.
            Return Nothing
        End Get
        Set(ByVal value As Decimal)
            If Not ItemModel Is Nothing Then
                Dim old = ItemModel.MultiDiscount
                ' A real change also refreshes MultiDiscount_Formatted so that displayed text
                ' tracks the number.
                If ChangePropertyValue(Of Decimal)(ItemModel.MultiDiscount, value, "MultiDiscount") Then
                    RaisePropertyChanged("MultiDiscount")
                    RaisePropertyChanged("MultiDiscount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("MultiDiscount", old, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property MultiDiscount_Label As String
        Get
            Dim ret = ""
            If Not UserGetLabelDsc("MultiDiscount", ret) Then ret = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return ret
        End Get
    End Property
    Public Overrides ReadOnly Property MultiDiscount_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("MultiDiscount")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("MultiDiscount_ToolTip", "Enter Multi Discount")
            Return ret
        End Get
    End Property

#End Region

#Region "MultiDiscountType"

    ''' <summary>
    ''' String field with the same Nothing-rejecting setter as the other text properties in this
    ''' class.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "MultiDiscountType")>
    Public Overrides Property MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"
            If Not ItemModel Is Nothing Then
                Return ItemModel.MultiDiscountType
            End If
            If Not LKTuitionApplicantViewModel Is Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("MultiDiscountType")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing leaves the stored type text unchanged and skips every modified
            ' flag.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                Dim old = ItemModel.MultiDiscountType
                If ChangePropertyValue(Of String)(ItemModel.MultiDiscountType, value, "MultiDiscountType") Then
                    RaisePropertyChanged("MultiDiscountType")
                    ' Refreshes MultiDiscountType_Formatted alongside the raw value.
                    RaisePropertyChanged("MultiDiscountType_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("MultiDiscountType", old, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property MultiDiscountType_Label As String
        Get
            Dim ret = ""
            If Not UserGetLabelDsc("MultiDiscountType", ret) Then ret = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            Return ret
        End Get
    End Property
    Public Overrides ReadOnly Property MultiDiscountType_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("MultiDiscountType")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("MultiDiscountType_ToolTip", "Enter Multi Discount Type")
            Return ret
        End Get
    End Property

#End Region

#Region "MultiDiscountValue"

    ''' <summary>
    ''' Single-precision number, so like MultiDiscount it has no null state.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "MultiDiscountValue")>
    Public Overrides Property MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Not ItemModel Is Nothing Then
                Return ItemModel.MultiDiscountValue
            End If
            If Not LKTuitionApplicantViewModel Is Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Single)("MultiDiscountValue")
            End If
            ' For a Single, Nothing becomes 0 in Visual Basic, so a view model with no data source
            ' reports zero.
            Return Nothing
        End Get
        Set(ByVal value As Single)
            If Not ItemModel Is Nothing Then
                Dim old = ItemModel.MultiDiscountValue
                ' Compared and stored as a Single. Only on a real change are the value and
                ' MultiDiscountValue_Formatted notifications raised.
                If ChangePropertyValue(Of Single)(ItemModel.MultiDiscountValue, value, "MultiDiscountValue") Then
                    RaisePropertyChanged("MultiDiscountValue")
                    RaisePropertyChanged("MultiDiscountValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The old Single is passed on so that PropertyModified can see the previous
                ' figure.
                PropertyModified("MultiDiscountValue", old, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property MultiDiscountValue_Label As String
        Get
            Dim ret = ""
            If Not UserGetLabelDsc("MultiDiscountValue", ret) Then ret = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            Return ret
        End Get
    End Property
    Public Overrides ReadOnly Property MultiDiscountValue_ToolTip As String
        Get
            Dim ret = UserDefinedToolTip("MultiDiscountValue")
            If ret = "" Then ret = XperiosLanguage.GetLanguageString("MultiDiscountValue_ToolTip", "Enter Multi Discount Value")
            Return ret
        End Get
    End Property

#End Region

#Region "Narrative"

    ''' <summary>
    ''' Free-text field read and written like the other string properties, with no label or tooltip
    ''' members of its own here.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Narrative")>
    Public Overrides Property Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            If Not ItemModel Is Nothing Then
                Return ItemModel.Narrative
            End If
            If Not LKTuitionApplicantViewModel Is Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("Narrative")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is dropped. An empty string is the only way to clear the
            ' narrative through this setter.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                Dim old = ItemModel.Narrative
                If ChangePropertyValue(Of String)(ItemModel.Narrative, value, "Narrative") Then
                    ' Only Narrative itself is raised, because no formatted or visibility property
                    ' depends on it here.
                    RaisePropertyChanged("Narrative")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Narrative", old, True)
            End If
        End Set
    End Property

#End Region

#End Region

End Class
