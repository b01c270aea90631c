' Exposes part of PaymentVehicleViewModel's bindable fields, each tied to a tblPaymentVehicle
' column by the VSEditor attribute. Each field has a value property that reads and writes
' ItemModel, plus _Label, _ToolTip and _Visible companions, and for some fields _Formatted and
' _IsChecked. Writes pass through ChangePropertyValue, then mark the model, the view model and,
' when attached, the parent collection as modified, and end with PropertyModified. Label, tooltip,
' visibility and formatted text each ask the user-code hooks first and fall back to
' XperiosLanguage strings or default rules. The _IsChecked setters write through the value setter,
' so dirty tracking comes from that one path.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PaymentVehicleViewModel
    Inherits ListModifyItemBaseViewModel

#Region "PaymentDate7 Property"
    ''' <summary>
    ''' Asks user code first through UserGetLabelDsc. When it returns True, ReturnVal is returned as
    ''' it stands after the call. When it returns False, the localized string keyed by the field
    ''' name is used, with "Payment Date 7" passed as the default text.
    ''' </summary>
    Public ReadOnly Property PaymentDate7_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("PaymentDate7", ReturnVal) = False Then
                'Not set by user code
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentDate7", "Payment Date 7")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' Binds a checkbox to whether PaymentDate7 holds a value. The getter is derived entirely from
    ''' HasValue, so the checkbox has no state of its own and always follows the stored date.
    ''' </summary>
    Public Property PaymentDate7_IsChecked() As Boolean
        Get
            Return (PaymentDate7.HasValue)
        End Get
        Set(ByVal value As Boolean)

            ' Read before the assignment so that PropertyModified reports the checked state the
            ' field had before this change.
            Dim oldvalue As Boolean = Me.PaymentDate7.HasValue

            'Force uncheck
            Dim AssignValue As Date? = If(value, Date.Now.Date, New Date?)

            ' Checking stores today's date at midnight and replaces any date already held, so
            ' re-ticking a checked box resets it to today. Unchecking stores an empty value.
            ' PaymentDate7's own setter does the model write, its own notifications and the dirty
            ' marking, so this property adds only its checkbox events.
            Me.PaymentDate7 = AssignValue

            ' Raised after the assignment so a binding that re-reads IsChecked sees the new
            ' HasValue. Visible is raised as well because list-mode visibility depends on whether
            ' a date exists.
            RaisePropertyChanged("PaymentDate7_IsChecked")
            RaisePropertyChanged("PaymentDate7_Visible")
            ' Reports the old Boolean checked state under the _IsChecked name, separately from the
            ' PropertyModified call that the PaymentDate7 setter makes for the date itself.
            PropertyModified("PaymentDate7_IsChecked", oldvalue, True)

        End Set
    End Property

    ''' <summary>
    ''' Resolves visibility in three steps. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins. Under Notspecified, only an empty value in list mode hides the field. Any other result
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property PaymentDate7_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentDate7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in list mode a row with no PaymentDate7 returns False. The same row
                    ' in any other view mode returns True, so edit forms still show the empty date
                    ' for entry.
                    If Me.ViewMode = ViewModeEnum.ListMode Then
                        If Me.PaymentDate7.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                ' Any visibility result other than the three listed members falls here and hides
                ' the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A tooltip from UserDefinedToolTip takes precedence. Only an empty result falls back to the
    ''' localized "PaymentDate7_ToolTip" text.
    ''' </summary>
    Public ReadOnly Property PaymentDate7_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("PaymentDate7")
            ' VB string equality treats Nothing as equal to "", so a Nothing returned by
            ' UserDefinedToolTip also takes the localized fallback.
            If ReturnVal = "" Then
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentDate7_ToolTip", "Enter Payment Date 7")
            End If
            Return ReturnVal
        End Get
    End Property
#End Region
#Region "PaymentDate8 Property"
    ''' <summary>
    ''' Display text for PaymentDate8. UserGetFormattedValue may supply the whole string. Otherwise
    ''' an empty date gives "" and a present date is formatted with the current UI culture.
    ''' </summary>
    Public ReadOnly Property PaymentDate8_Formatted() As String
        Get
            Dim ReturnString As String = ""
            ' When the hook returns True, its string is used as is and the built-in date format
            ' below is skipped.
            If UserGetFormattedValue("PaymentDate8", ReturnString) Then
                Return ReturnString
            End If
            ' Returns the still-empty ReturnString, so a missing date shows as a blank cell rather
            ' than a formatted default.
            If Me.PaymentDate8.HasValue = False Then Return ReturnString
            ' The dd-MMM-yy pattern gives a two-digit day, the UI culture's abbreviated month name
            ' and a two-digit year joined by hyphens. The month text therefore changes with the
            ' thread's CurrentUICulture.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDate8)
        End Get
    End Property

    ''' <summary>
    ''' VSEditor names the tblPaymentVehicle table and PaymentDate8 column that this property is
    ''' bound to.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentDate8")>
    Public Property PaymentDate8 As Date?
        Get
            ' Checked before ItemModel so that a designer surface, which has no model, still gets
            ' a fixed date to render.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' Returns the model's date only when one is present. A missing ItemModel and an empty
            ' date both give an empty Date?.
            If ItemModel IsNot Nothing Then
                If Me.ItemModel.PaymentDate8.HasValue = True Then
                    Return ItemModel.PaymentDate8
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Date?)
            ' With no ItemModel the write is dropped silently: no event is raised, no dirty flag
            ' is set and PropertyModified is not called.
            If ItemModel Is Nothing Then
                Return
            End If
            ' Captured before ChangePropertyValue runs, so PropertyModified receives the value as
            ' it was before this assignment.
            Dim oldvalue As Date? = ItemModel.PaymentDate8
            ' Notifications fire only when ChangePropertyValue returns True. They cover _Formatted
            ' and _Visible because both are computed from this value.
            If ChangePropertyValue(ItemModel.PaymentDate8, value, "PaymentDate8") Then
                Me.RaisePropertyChanged("PaymentDate8")
                Me.RaisePropertyChanged("PaymentDate8_Formatted")
                Me.RaisePropertyChanged("PaymentDate8_Visible")
            End If
            ' Runs whether or not ChangePropertyValue reported a change, so assigning the same
            ' date again still flags the model and this view model as modified.
            Me.ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is Attached, so changes to a
            ' detached item stay local to it.
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            ' Called last, after every modified flag is set, so whatever PropertyModified triggers
            ' sees the item already marked dirty.
            PropertyModified("PaymentDate8", oldvalue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same lookup order as the other labels: user code first, then the localized "PaymentDate8"
    ''' entry.
    ''' </summary>
    Public ReadOnly Property PaymentDate8_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("PaymentDate8", ReturnVal) = False Then
                'Not set by user code
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentDate8", "Payment Date 8")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of PaymentDate8. It is true exactly when a date is stored.
    ''' </summary>
    Public Property PaymentDate8_IsChecked() As Boolean
        Get
            Return (PaymentDate8.HasValue)
        End Get
        Set(ByVal value As Boolean)

            ' Captures the prior checked state for PropertyModified before the date is
            ' overwritten.
            Dim oldvalue As Boolean = Me.PaymentDate8.HasValue

            'Force uncheck
            Dim AssignValue As Date? = If(value, Date.Now.Date, New Date?)

            ' Ticking writes today's date at midnight and unticking writes an empty value. Either
            ' way the write goes through the PaymentDate8 setter, which handles the model and
            ' dirty flags.
            Me.PaymentDate8 = AssignValue

            RaisePropertyChanged("PaymentDate8_IsChecked")
            RaisePropertyChanged("PaymentDate8_Visible")
            ' This PropertyModified call covers the checkbox; the PaymentDate8 setter has already
            ' reported the date change under its own name.
            PropertyModified("PaymentDate8_IsChecked", oldvalue, True)

        End Set
    End Property

    ''' <summary>
    ''' Hide and Show from user code win. Otherwise an empty PaymentDate8 is hidden only in list
    ''' mode.
    ''' </summary>
    Public ReadOnly Property PaymentDate8_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentDate8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside list mode the field stays visible even when empty.
                    If Me.ViewMode = ViewModeEnum.ListMode Then
                        If Me.PaymentDate8.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the localized "PaymentDate8_ToolTip" text only when user code returns an empty
    ''' tooltip.
    ''' </summary>
    Public ReadOnly Property PaymentDate8_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("PaymentDate8")
            If ReturnVal = "" Then
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentDate8_ToolTip", "Enter Payment Date 8")
            End If
            Return ReturnVal
        End Get
    End Property
#End Region
#Region "PaymentDate9 Property"
    ''' <summary>
    ''' Same formatting path as PaymentDate8: the user-code string first, then blank for no date,
    ''' then dd-MMM-yy in the UI culture.
    ''' </summary>
    Public ReadOnly Property PaymentDate9_Formatted() As String
        Get
            Dim ReturnString As String = ""
            If UserGetFormattedValue("PaymentDate9", ReturnString) Then
                Return ReturnString
            End If
            If Me.PaymentDate9.HasValue = False Then Return ReturnString
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDate9)
        End Get
    End Property

    ''' <summary>
    ''' Nullable date bound to the PaymentDate9 column of tblPaymentVehicle.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentDate9")>
    Public Property PaymentDate9 As Date?
        Get
            ' Design mode returns a fixed date without consulting ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                If Me.ItemModel.PaymentDate9.HasValue = True Then
                    Return ItemModel.PaymentDate9
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Date?)
            ' Without a model nothing is written or reported.
            If ItemModel Is Nothing Then
                Return
            End If
            Dim oldvalue As Date? = ItemModel.PaymentDate9
            ' On a reported change, the _Formatted and _Visible notifications go out alongside the
            ' value so their bindings recompute.
            If ChangePropertyValue(ItemModel.PaymentDate9, value, "PaymentDate9") Then
                Me.RaisePropertyChanged("PaymentDate9")
                Me.RaisePropertyChanged("PaymentDate9_Formatted")
                Me.RaisePropertyChanged("PaymentDate9_Visible")
            End If
            ' Dirty marking is unconditional once a model exists, even when the value is
            ' unchanged.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("PaymentDate9", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDate9_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("PaymentDate9", ReturnVal) = False Then
                'Not set by user code
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentDate9", "Payment Date 9")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' Mirrors PaymentDate9.HasValue. The setter converts a tick into today's date and an untick
    ''' into no date.
    ''' </summary>
    Public Property PaymentDate9_IsChecked() As Boolean
        Get
            Return (PaymentDate9.HasValue)
        End Get
        Set(ByVal value As Boolean)

            Dim oldvalue As Boolean = Me.PaymentDate9.HasValue

            'Force uncheck
            Dim AssignValue As Date? = If(value, Date.Now.Date, New Date?)

            ' Assigning through the property rather than ItemModel keeps the dirty tracking and
            ' PropertyModified for PaymentDate9 in one place.
            Me.PaymentDate9 = AssignValue

            RaisePropertyChanged("PaymentDate9_IsChecked")
            RaisePropertyChanged("PaymentDate9_Visible")
            PropertyModified("PaymentDate9_IsChecked", oldvalue, True)

        End Set
    End Property

    ''' <summary>
    ''' List mode hides an empty PaymentDate9 unless user code forces Show.
    ''' </summary>
    Public ReadOnly Property PaymentDate9_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentDate9")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ListMode Then
                        If Me.PaymentDate9.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins over the localized "PaymentDate9_ToolTip" text.
    ''' </summary>
    Public ReadOnly Property PaymentDate9_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("PaymentDate9")
            If ReturnVal = "" Then
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentDate9_ToolTip", "Enter Payment Date 9")
            End If
            Return ReturnVal
        End Get
    End Property
#End Region
#Region "PaymentDateTime Property"
    ''' <summary>
    ''' PaymentDateTime is a non-nullable Date, so there is no empty check here. Without a model the
    ''' getter's default Date is formatted like any other value.
    ''' </summary>
    Public ReadOnly Property PaymentDateTime_Formatted() As String
        Get
            Dim ReturnString As String = ""
            If UserGetFormattedValue("PaymentDateTime", ReturnString) Then
                Return ReturnString
            End If
            ' Uses the same dd-MMM-yy pattern as the nullable dates, so only the date part is
            ' shown.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDateTime)
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Date bound to the PaymentDateTime column. Because it can never be empty, it has
    ''' no _IsChecked companion.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentDateTime")>
    Public Property PaymentDateTime As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.PaymentDateTime
            Else
                ' Nothing converts to Date's default value, since a Date cannot hold a null.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date)
            If ItemModel Is Nothing Then
                Return
            End If
            ' Records the current date before the write for PropertyModified.
            Dim oldvalue As Date = ItemModel.PaymentDateTime
            ' A reported change notifies the value and its formatted text.
            If ChangePropertyValue(ItemModel.PaymentDateTime, value, "PaymentDateTime") Then
                Me.RaisePropertyChanged("PaymentDateTime")
                Me.RaisePropertyChanged("PaymentDateTime_Formatted")
            End If
            ' Marks the model, the view model and, when attached, the parent collection dirty even
            ' when the date is unchanged.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("PaymentDateTime", oldvalue, True)
        End Set
    End Property

    ''' <summary>
    ''' Label for PaymentDateTime: user code first, then the localized entry with "Payment Date
    ''' Time" as default.
    ''' </summary>
    Public ReadOnly Property PaymentDateTime_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("PaymentDateTime", ReturnVal) = False Then
                'Not set by user code
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentDateTime", "Payment Date Time")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified, list mode hides a PaymentDateTime equal to Date's default, which stands
    ''' in for "unset" on this non-nullable field.
    ''' </summary>
    Public ReadOnly Property PaymentDateTime_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ListMode Then
                        ' Comparing a Date with Nothing compares it with the default Date, so only
                        ' a value equal to that default hides the field in list mode.
                        If Me.PaymentDateTime = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Localized "PaymentDateTime_ToolTip" text applies only when no user tooltip is returned.
    ''' </summary>
    Public ReadOnly Property PaymentDateTime_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("PaymentDateTime")
            If ReturnVal = "" Then
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentDateTime_ToolTip", "Enter Payment Date Time")
            End If
            Return ReturnVal
        End Get
    End Property
#End Region
#Region "PaymentDueBy Property"
    ''' <summary>
    ''' Blank when PaymentDueBy is empty, otherwise dd-MMM-yy in the UI culture, unless user code
    ''' formats it first.
    ''' </summary>
    Public ReadOnly Property PaymentDueBy_Formatted() As String
        Get
            Dim ReturnString As String = ""
            If UserGetFormattedValue("PaymentDueBy", ReturnString) Then
                Return ReturnString
            End If
            If Me.PaymentDueBy.HasValue = False Then Return ReturnString
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDueBy)
        End Get
    End Property

    ''' <summary>
    ''' Nullable due date bound to the PaymentDueBy column of tblPaymentVehicle.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentDueBy")>
    Public Property PaymentDueBy As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' A model with no due date and a missing model both yield an empty Date?.
            If ItemModel IsNot Nothing Then
                If Me.ItemModel.PaymentDueBy.HasValue = True Then
                    Return ItemModel.PaymentDueBy
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Date?)
            ' Writes are ignored when no ItemModel is loaded.
            If ItemModel Is Nothing Then
                Return
            End If
            Dim oldvalue As Date? = ItemModel.PaymentDueBy
            ' _Formatted and _Visible depend on this value, so they are notified together with it
            ' when ChangePropertyValue reports a change.
            If ChangePropertyValue(ItemModel.PaymentDueBy, value, "PaymentDueBy") Then
                Me.RaisePropertyChanged("PaymentDueBy")
                Me.RaisePropertyChanged("PaymentDueBy_Formatted")
                Me.RaisePropertyChanged("PaymentDueBy_Visible")
            End If
            ' The model, the view model and, when attached, the parent collection are marked
            ' modified on every write that reaches this point.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("PaymentDueBy", oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDueBy_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("PaymentDueBy", ReturnVal) = False Then
                'Not set by user code
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' Ticking sets the due date to today at midnight, overwriting any existing date. Unticking
    ''' clears it.
    ''' </summary>
    Public Property PaymentDueBy_IsChecked() As Boolean
        Get
            Return (PaymentDueBy.HasValue)
        End Get
        Set(ByVal value As Boolean)

            Dim oldvalue As Boolean = Me.PaymentDueBy.HasValue

            'Force uncheck
            Dim AssignValue As Date? = If(value, Date.Now.Date, New Date?)

            ' Routes through the PaymentDueBy setter so the model write and dirty marking happen
            ' there.
            Me.PaymentDueBy = AssignValue

            RaisePropertyChanged("PaymentDueBy_IsChecked")
            RaisePropertyChanged("PaymentDueBy_Visible")
            PropertyModified("PaymentDueBy_IsChecked", oldvalue, True)

        End Set
    End Property

    ''' <summary>
    ''' Explicit user-code Hide or Show wins. Otherwise an empty due date is hidden only in list
    ''' mode.
    ''' </summary>
    Public ReadOnly Property PaymentDueBy_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentDueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ListMode Then
                        If Me.PaymentDueBy.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip first, then the localized "PaymentDueBy_ToolTip" text.
    ''' </summary>
    Public ReadOnly Property PaymentDueBy_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("PaymentDueBy")
            If ReturnVal = "" Then
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentDueBy_ToolTip", "Enter Payment Due By")
            End If
            Return ReturnVal
        End Get
    End Property
#End Region
#Region "PaymentEntityID Property"
    ''' <summary>
    ''' Guid key bound to the PaymentEntityID column. It has no formatted or checkbox companion.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentEntityID")>
    Public Property PaymentEntityID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode parses a fixed Guid so the designer never reads ItemModel.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.PaymentEntityID
            Else
                ' Nothing converts to the Guid default when no model is loaded.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel Is Nothing Then
                Return
            End If
            Dim oldvalue As Guid = ItemModel.PaymentEntityID
            ' Only the value itself is notified; no other property in this group is computed from
            ' PaymentEntityID.
            If ChangePropertyValue(ItemModel.PaymentEntityID, value, "PaymentEntityID") Then
                Me.RaisePropertyChanged("PaymentEntityID")
            End If
            ' Dirty marking follows the same unconditional sequence as the other setters.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("PaymentEntityID", oldvalue, True)
        End Set
    End Property

    ''' <summary>
    ''' Label from user code, or the localized "PaymentEntityID" entry.
    ''' </summary>
    Public ReadOnly Property PaymentEntityID_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("PaymentEntityID", ReturnVal) = False Then
                'Not set by user code
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentEntityID", "Payment Entity ID")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from user code apply. Under Notspecified this field is shown in every view
    ''' mode, whatever its value.
    ''' </summary>
    Public ReadOnly Property PaymentEntityID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentEntityID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ListMode Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Localized "PaymentEntityID_ToolTip" text is used when user code supplies no tooltip.
    ''' </summary>
    Public ReadOnly Property PaymentEntityID_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("PaymentEntityID")
            If ReturnVal = "" Then
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentEntityID_ToolTip", "Enter Payment Entity ID")
            End If
            Return ReturnVal
        End Get
    End Property
#End Region
#Region "PaymentOptionNo Property"
    ''' <summary>
    ''' Integer bound to the PaymentOptionNo column. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentOptionNo")>
    Public Property PaymentOptionNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.PaymentOptionNo
            Else
                ' Nothing converts to 0 for an Integer, so a missing model reads as option 0.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel Is Nothing Then
                Return
            End If
            Dim oldvalue As Integer = ItemModel.PaymentOptionNo
            ' Only PaymentOptionNo itself is notified when ChangePropertyValue reports a change.
            If ChangePropertyValue(ItemModel.PaymentOptionNo, value, "PaymentOptionNo") Then
                Me.RaisePropertyChanged("PaymentOptionNo")
            End If
            ' Marked dirty even when the same number is assigned again.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("PaymentOptionNo", oldvalue, True)
        End Set
    End Property

    ''' <summary>
    ''' User-code label first, then the localized "PaymentOptionNo" entry.
    ''' </summary>
    Public ReadOnly Property PaymentOptionNo_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("PaymentOptionNo", ReturnVal) = False Then
                'Not set by user code
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentOptionNo", "Payment Option No")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified, list mode hides an option number of 0.
    ''' </summary>
    Public ReadOnly Property PaymentOptionNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentOptionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ListMode Then
                        ' Nothing here means 0. Example: in list mode PaymentOptionNo 0 returns
                        ' False and PaymentOptionNo 3 returns True. In other modes both are shown.
                        If Me.PaymentOptionNo = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The localized tooltip is used only when UserDefinedToolTip returns an empty string.
    ''' </summary>
    Public ReadOnly Property PaymentOptionNo_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("PaymentOptionNo")
            If ReturnVal = "" Then
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentOptionNo_ToolTip", "Enter Payment Option No")
            End If
            Return ReturnVal
        End Get
    End Property
#End Region
#Region "PaymentProvider Property"
    ''' <summary>
    ''' Integer bound to the PaymentProvider column. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentProvider")>
    Public Property PaymentProvider As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.PaymentProvider
            Else
                ' With no model this returns 0, the Integer value of Nothing.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel Is Nothing Then
                Return
            End If
            Dim oldvalue As Integer = ItemModel.PaymentProvider
            ' Only the PaymentProvider notification is raised on a reported change.
            If ChangePropertyValue(ItemModel.PaymentProvider, value, "PaymentProvider") Then
                Me.RaisePropertyChanged("PaymentProvider")
            End If
            ' Dirty marking and the parent-collection flag follow regardless of whether the value
            ' changed.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("PaymentProvider", oldvalue, True)
        End Set
    End Property

    ''' <summary>
    ''' Label lookup order: user code, then the localized "PaymentProvider" entry.
    ''' </summary>
    Public ReadOnly Property PaymentProvider_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("PaymentProvider", ReturnVal) = False Then
                'Not set by user code
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentProvider", "Payment Provider")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' List mode under Notspecified hides a provider value of 0.
    ''' </summary>
    Public ReadOnly Property PaymentProvider_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentProvider")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ListMode Then
                        ' Example: PaymentProvider 0 in list mode gives False, while any non-zero
                        ' provider gives True.
                        If Me.PaymentProvider = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip, else the localized "PaymentProvider_ToolTip" text.
    ''' </summary>
    Public ReadOnly Property PaymentProvider_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("PaymentProvider")
            If ReturnVal = "" Then
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentProvider_ToolTip", "Enter Payment Provider")
            End If
            Return ReturnVal
        End Get
    End Property
#End Region
#Region "PaymentSchedule Property"
    ''' <summary>
    ''' Nullable Guid bound to the PaymentSchedule column.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentSchedule")>
    Public Property PaymentSchedule As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid instead of reading ItemModel.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' Returns the stored Guid only when one is present. Otherwise it returns an empty
                ' Guid?.
                If Me.ItemModel.PaymentSchedule.HasValue = True Then
                    Return ItemModel.PaymentSchedule
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            If ItemModel Is Nothing Then
                Return
            End If
            Dim oldvalue As Guid? = ItemModel.PaymentSchedule
            ' A reported change also notifies _Visible and PaymentSchedule_PaymentScheduleLK, so
            ' bindings on either re-read after the schedule link changes.
            If ChangePropertyValue(ItemModel.PaymentSchedule, value, "PaymentSchedule") Then
                Me.RaisePropertyChanged("PaymentSchedule")
                Me.RaisePropertyChanged("PaymentSchedule_Visible")
                Me.RaisePropertyChanged("PaymentSchedule_PaymentScheduleLK")
            End If
            ' The model and view model are flagged modified even if the same Guid is reassigned.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("PaymentSchedule", oldvalue, True)
        End Set
    End Property

    ''' <summary>
    ''' Label from user code, or the localized "PaymentSchedule" entry.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("PaymentSchedule", ReturnVal) = False Then
                'Not set by user code
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether a schedule Guid is set. The getter always reflects
    ''' PaymentSchedule.HasValue.
    ''' </summary>
    Public Property PaymentSchedule_IsChecked() As Boolean
        Get
            Return (PaymentSchedule.HasValue)
        End Get
        Set(ByVal value As Boolean)

            Dim oldvalue As Boolean = Me.PaymentSchedule.HasValue

            ' Only an untick writes to PaymentSchedule, through its setter, which clears it and
            ' marks the item dirty. A tick writes nothing, so IsChecked stays False until a Guid
            ' is assigned some other way.
            If value = False Then
                'Force uncheck
                Me.PaymentSchedule = Nothing
            End If

            ' These events and PropertyModified run for both tick and untick, even when the stored
            ' value did not change.
            RaisePropertyChanged("PaymentSchedule_IsChecked")
            RaisePropertyChanged("PaymentSchedule_Visible")
            PropertyModified("PaymentSchedule_IsChecked", oldvalue, True)

        End Set
    End Property

    ''' <summary>
    ''' An empty schedule is hidden in list mode unless user code forces Show.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ListMode Then
                        If Me.PaymentSchedule.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Localized "PaymentSchedule_ToolTip" text is used when no user tooltip is given.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("PaymentSchedule")
            If ReturnVal = "" Then
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentSchedule_ToolTip", "Enter Payment Schedule")
            End If
            Return ReturnVal
        End Get
    End Property
#End Region
#Region "PaymentScheduleLine1 Property"
    ''' <summary>
    ''' Nullable Guid bound to the PaymentScheduleLine1 column.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentScheduleLine1")>
    Public Property PaymentScheduleLine1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' Gives the stored Guid when present, and an empty Guid? otherwise or when no
                ' model is loaded.
                If Me.ItemModel.PaymentScheduleLine1.HasValue = True Then
                    Return ItemModel.PaymentScheduleLine1
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            If ItemModel Is Nothing Then
                Return
            End If
            Dim oldvalue As Guid? = ItemModel.PaymentScheduleLine1
            ' A reported change notifies the value and its _Visible companion.
            If ChangePropertyValue(ItemModel.PaymentScheduleLine1, value, "PaymentScheduleLine1") Then
                Me.RaisePropertyChanged("PaymentScheduleLine1")
                Me.RaisePropertyChanged("PaymentScheduleLine1_Visible")
            End If
            ' Dirty flags are set on every write that has a model, changed or not.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("PaymentScheduleLine1", oldvalue, True)
        End Set
    End Property

    ''' <summary>
    ''' Label from user code, or the localized "PaymentScheduleLine1" entry.
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine1_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("PaymentScheduleLine1", ReturnVal) = False Then
                'Not set by user code
                ReturnVal = XperiosLanguage.GetLanguageString("PaymentScheduleLine1", "Payment Schedule Line 1")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' Checkbox that mirrors whether PaymentScheduleLine1 has a Guid.
    ''' </summary>
    Public Property PaymentScheduleLine1_IsChecked() As Boolean
        Get
            Return (PaymentScheduleLine1.HasValue)
        End Get
        Set(ByVal value As Boolean)

            Dim oldvalue As Boolean = Me.PaymentScheduleLine1.HasValue

            ' Trace: unticking always writes Nothing through the setter. Ticking with a Guid
            ' already stored writes nothing. Ticking an empty box writes Nothing again, which
            ' still runs the setter's dirty marking, though the value stays empty.
            If value = False Then
                'Force uncheck
                Me.PaymentScheduleLine1 = Nothing
            Else
                'Ticking keeps the stored link; only an empty box stays empty
                If Not Me.PaymentScheduleLine1.HasValue Then Me.PaymentScheduleLine1 = Nothing
            End If
            ' Notifications and PropertyModified follow in both branches, reporting the checked
            ' state captured before the write.
            RaisePropertyChanged("PaymentScheduleLine1_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine1_Visible")
            PropertyModified("PaymentScheduleLine1_IsChecked", oldvalue, True)

        End Set
    End Property
#End Region

End Class
