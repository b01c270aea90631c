' Exposes one study-member record's VAT rate, four optional dates, two long text fields and an
' optional Guid reference as bindable properties, each with a label, visibility flag and tooltip.
' The four dates also get formatted text, and the dates and the Guid reference get an IsChecked
' toggle. Getters return fixed placeholders in design mode, otherwise read ItemModel when it is
' loaded, and otherwise ask LKStudyMemberViewModel by property name. Setters write only to
' ItemModel, raise change notifications, mark the model, this view model and, when attached, the
' parent collection as modified, then pass the old value to PropertyModified. Labels, tooltips,
' formatted text and visibility each ask a user-code hook first and fall back to built-in
' defaults, and both text fields are loaded lazily on first read.
Imports Zendevio.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.UserCodeEnums
Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

#Region "Properties"
    ''' <summary>
    ''' VATRate has three sources, tried in order: a design-mode constant, the loaded ItemModel,
    ''' then the LKStudyMemberViewModel lookup keyed by the string "VATRate", so renaming the
    ''' property means renaming that key too.
    ''' </summary>
    <VSEditor("tblStudyMember", "VATRate")>
    Public Property VATRate As Single
        Get
            ' In the designer a fixed rate of 1.0 is shown, so bound controls display a sample
            ' without touching data.
            If Bootstrapper.isDesignMode = True Then
                Return 1.0
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.VATRate
                Else
                    If LKStudyMemberViewModel IsNot Nothing Then
                        Return LKStudyMemberViewModel.GetValue(Of Single)("VATRate")
                    Else
                        ' Nothing converted to Single is 0, so with neither source present the
                        ' rate reads as 0 and cannot be told apart from a stored rate of zero.
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Single)

            ' The setter reads ItemModel without a Nothing check, so it needs a loaded ItemModel;
            ' the LKStudyMemberViewModel fallback serves reads only. The prior value is taken
            ' before ChangePropertyValue runs so that PropertyModified gets the state from before
            ' the assignment.
            Dim oldValue As Single = ItemModel.VATRate

            ' Only a change that ChangePropertyValue reports raises the notification, so assigning
            ' the same rate stays silent for bindings.
            If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
                RaisePropertyChanged("VATRate")
            End If

            ' The dirty marking from here on runs whether or not the value changed, so even an
            ' identical assignment flags the model, this view model and an attached parent
            ' collection as modified.
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is attached to it.
            If Me.Attached = True Then ParentCollection.Modified = True
            Modified = True

            ' Reported last, after every dirty flag is set, together with the value held before
            ' the assignment.
            PropertyModified(Of Single)("VATRate", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property VATRate_Label As String
        Get
            Dim text As String = ""
            ' A label from user code takes precedence; only when the hook returns False does
            ' GetTextString supply text from the field key and a readable caption.
            If Me.UserGetLabelDsc("VATRate", text) = False Then
                text = GetTextString("VATRate", "VATRate")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible() As Boolean
        Get
            ' The user-code rule for the field decides visibility; any result other than the three
            ' handled values falls to Case Else and hides the field.
            Select Case Me.UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenInViewModeWhenEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' Comparing a Single with Nothing compares it with 0, so in ViewDetail a
                        ' rate of exactly 0 counts as empty: 0.0 gives False while 0.2 gives True.
                        ' Outside ViewDetail the field always shows.
                        If VATRate = Nothing Then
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
    Public ReadOnly Property VATRate_ToolTip() As String
        Get
            ' A user-defined tooltip wins; an empty result, which in VB string comparison also
            ' covers Nothing, falls back to a generic prompt.
            Dim toolTip As String = Me.UserDefinedToolTip("VATRate")

            If toolTip = "" Then
                toolTip = "Enter VATRate"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The formatting hook gets first say; only when it returns False is the default applied:
    ''' two-digit day, month name abbreviated in the current UI culture, two-digit year. With no
    ''' date the text stays empty.
    ''' </summary>
    Public ReadOnly Property OfferDate_Formatted As String
        Get
            Dim value As String = ""
            If Me.UserGetFormattedValue("OfferDate", value) = False Then
                If Me.OfferDate.HasValue = True Then
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OfferDate)
                End If
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Unlike VATRate, an absent date comes back as a Nullable with no value rather than a default,
    ''' so callers must test HasValue.
    ''' </summary>
    <VSEditor("tblStudyMember", "OfferDate")>
    Public Property OfferDate As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode = True Then
                ' Design mode shows a fixed placeholder date in place of data.
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.OfferDate.HasValue = True Then
                        Return ItemModel.OfferDate
                    Else
                        Return Nothing
                    End If
                Else
                    If LKStudyMemberViewModel IsNot Nothing Then
                        Return LKStudyMemberViewModel.GetValue(Of Nullable(Of Date))("OfferDate")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Nullable(Of Date))

            ' Same contract as the VATRate setter: ItemModel must be loaded, and the old value is
            ' captured before the assignment.
            Dim oldValue As Nullable(Of Date) = ItemModel.OfferDate

            If ChangePropertyValue(ItemModel.OfferDate, value, "OfferDate") Then
                RaisePropertyChanged("OfferDate")
                ' OfferDate_Formatted is derived from this value, so it is notified together with
                ' OfferDate; without that, bound display text would keep showing the previous
                ' date.
                RaisePropertyChanged("OfferDate_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Nullable(Of Date))("OfferDate", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property OfferDate_Label As String
        Get
            Dim text As String = ""
            If Me.UserGetLabelDsc("OfferDate", text) = False Then
                text = GetTextString("OfferDate", "Offer Date")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' Turns the nullable date into a checkbox: checked means a date is present, unchecked means
    ''' none.
    ''' </summary>
    Public Property OfferDate_IsChecked As Boolean
        Get
            Return Me.OfferDate.HasValue
        End Get
        Set(value As Boolean)
            ' The old check state is read first. Assigning through Me.OfferDate runs the full
            ' setter above, so the date's own notifications, dirty flags and PropertyModified call
            ' happen as well.
            Dim oldValue As Boolean = Me.OfferDate.HasValue
            If value = False Then
                Me.OfferDate = Nothing
            Else
                ' Checking stamps today's date at midnight, since Date.Now.Date drops the time,
                ' and it replaces any date already present.
                Me.OfferDate = Date.Now.Date
            End If
            RaisePropertyChanged("OfferDate_IsChecked")
            ' OfferDate_Visible depends on HasValue under HiddenInViewModeWhenEmpty, so bindings
            ' are told to evaluate it again.
            RaisePropertyChanged("OfferDate_Visible")
            ' The check-state change is reported separately from the date change the setter
            ' already reported, so one toggle produces two PropertyModified calls.
            PropertyModified(Of Boolean)("OfferDate_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property OfferDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenInViewModeWhenEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' An empty date hides the field only in ViewDetail; in every other view
                        ' mode it stays visible so that a value can be entered.
                        If Me.OfferDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OfferDate_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("OfferDate")
            If toolTip = "" Then
                toolTip = "Enter OfferDate"
            End If
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' The same rules as OfferDate_Formatted apply; the pattern is fixed, so only the month
    ''' abbreviation varies with culture.
    ''' </summary>
    Public ReadOnly Property InviteDate_Formatted As String
        Get
            Dim value As String = ""
            If Me.UserGetFormattedValue("InviteDate", value) = False Then
                If Me.InviteDate.HasValue = True Then
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteDate)
                End If
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The value comes from ItemModel when loaded, otherwise from the LKStudyMemberViewModel lookup
    ''' keyed by the string "InviteDate".
    ''' </summary>
    <VSEditor("tblStudyMember", "InviteDate")>
    Public Property InviteDate As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.InviteDate.HasValue = True Then
                        Return ItemModel.InviteDate
                    Else
                        Return Nothing
                    End If
                Else
                    If LKStudyMemberViewModel IsNot Nothing Then
                        Return LKStudyMemberViewModel.GetValue(Of Nullable(Of Date))("InviteDate")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Nullable(Of Date))

            Dim oldValue As Nullable(Of Date) = ItemModel.InviteDate

            If ChangePropertyValue(ItemModel.InviteDate, value, "InviteDate") Then
                RaisePropertyChanged("InviteDate")
                ' The formatted text is notified only when ChangePropertyValue reports a real
                ' change, together with the date itself.
                RaisePropertyChanged("InviteDate_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Nullable(Of Date))("InviteDate", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property InviteDate_Label As String
        Get
            Dim text As String = ""
            If Me.UserGetLabelDsc("InviteDate", text) = False Then
                text = GetTextString("InviteDate", "Invite Date")
            End If
            Return text
        End Get
    End Property

    Public Property InviteDate_IsChecked As Boolean
        Get
            Return Me.InviteDate.HasValue
        End Get
        Set(value As Boolean)
            ' Unchecking clears the date through the InviteDate setter, which also notifies
            ' InviteDate_Formatted; checking a box that is already checked still resets the date
            ' to today.
            Dim oldValue As Boolean = Me.InviteDate.HasValue
            If value = False Then
                Me.InviteDate = Nothing
            Else
                Me.InviteDate = Date.Now.Date
            End If
            RaisePropertyChanged("InviteDate_IsChecked")
            RaisePropertyChanged("InviteDate_Visible")
            PropertyModified(Of Boolean)("InviteDate_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property InviteDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenInViewModeWhenEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' In ViewDetail a missing invite date hides the field; in any other mode
                        ' it stays visible.
                        If Me.InviteDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InviteDate_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("InviteDate")
            If toolTip = "" Then
                toolTip = "Enter InviteDate"
            End If
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' Empty text is returned when no accept date is set and the hook supplies nothing.
    ''' </summary>
    Public ReadOnly Property AcceptDate_Formatted As String
        Get
            Dim value As String = ""
            If Me.UserGetFormattedValue("AcceptDate", value) = False Then
                If Me.AcceptDate.HasValue = True Then
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcceptDate)
                End If
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The getter follows the same source order as the other dates, with "AcceptDate" as the lookup
    ''' key for LKStudyMemberViewModel.
    ''' </summary>
    <VSEditor("tblStudyMember", "AcceptDate")>
    Public Property AcceptDate As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.AcceptDate.HasValue = True Then
                        Return ItemModel.AcceptDate
                    Else
                        Return Nothing
                    End If
                Else
                    If LKStudyMemberViewModel IsNot Nothing Then
                        Return LKStudyMemberViewModel.GetValue(Of Nullable(Of Date))("AcceptDate")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Nullable(Of Date))

            ' ItemModel must be loaded here; the LKStudyMemberViewModel fallback cannot receive
            ' writes.
            Dim oldValue As Nullable(Of Date) = ItemModel.AcceptDate

            If ChangePropertyValue(ItemModel.AcceptDate, value, "AcceptDate") Then
                RaisePropertyChanged("AcceptDate")
                ' Both the date and its formatted text are notified, only on a reported change.
                RaisePropertyChanged("AcceptDate_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Nullable(Of Date))("AcceptDate", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property AcceptDate_Label As String
        Get
            Dim text As String = ""
            If Me.UserGetLabelDsc("AcceptDate", text) = False Then
                text = GetTextString("AcceptDate", "Accept Date")
            End If
            Return text
        End Get
    End Property

    Public Property AcceptDate_IsChecked As Boolean
        Get
            Return Me.AcceptDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.AcceptDate.HasValue
            If value = False Then
                Me.AcceptDate = Nothing
            Else
                ' Today's date comes from the local clock at the moment the box is checked.
                Me.AcceptDate = Date.Now.Date
            End If
            RaisePropertyChanged("AcceptDate_IsChecked")
            RaisePropertyChanged("AcceptDate_Visible")
            PropertyModified(Of Boolean)("AcceptDate_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property AcceptDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcceptDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenInViewModeWhenEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' The field is hidden in ViewDetail only when no accept date is set.
                        If Me.AcceptDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcceptDate_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("AcceptDate")
            If toolTip = "" Then
                toolTip = "Enter AcceptDate"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries a MaxLength of 10000; the text is fetched by a separate read the first
    ''' time it is needed rather than along with the rest of the record.
    ''' </summary>
    <VSEditor("tblStudyMember", "OfferInfo", MaxLength:=10000)>
    Public Property OfferInfo As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(OfferInfo Value)"
            Else
                If ItemModel IsNot Nothing Then
                    ' A lazy read is attempted only for a record that exists in storage; for a
                    ' record in the DoesNotExist state there is nothing to fetch, and the
                    ' in-memory text is returned.
                    If Not ItemModel.ObjectState = ObjectStateEnum.DoesNotExist Then
                        ' The Read flag stops repeated fetches once the text is loaded, and the
                        ' Reading flag keeps a getter called during ReadOfferInfo from starting a
                        ' second read.
                        If Not ItemModel.OfferInfo_Read = True AndAlso Not ItemModel.OfferInfo_Reading = True Then
                            ReadOfferInfo()
                        End If
                    End If
                    ' Returned after the possible read, so even the first access sees loaded text.
                    Return ItemModel.OfferInfo
                Else
                    If LKStudyMemberViewModel IsNot Nothing Then
                        Return LKStudyMemberViewModel.GetValue(Of String)("OfferInfo")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored completely, with no change, dirty flag or notification; an empty
            ' string is accepted and stored.
            If value Is Nothing = False Then

                ' The old value is read from ItemModel directly, not through the getter, so no
                ' lazy read is triggered; if the text was never loaded, it is whatever ItemModel
                ' held before loading.
                Dim oldValue As String = ItemModel.OfferInfo

                If ChangePropertyValue(ItemModel.OfferInfo, value, "OfferInfo") Then
                    RaisePropertyChanged("OfferInfo")
                End If
                ' OfferInfo_Modified flags this text field by itself, in addition to
                ' MarkAsModified for the whole record.
                ItemModel.OfferInfo_Modified = True
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of String)("OfferInfo", oldValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property OfferInfo_Label As String
        Get
            Dim text As String = ""
            If Me.UserGetLabelDsc("OfferInfo", text) = False Then
                text = GetTextString("OfferInfo", "Offer Info")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property OfferInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OfferInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenInViewModeWhenEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' Reading Me.OfferInfo goes through the getter and may trigger the lazy
                        ' read. Nothing and "" compare equal in VB, so both hide the field in
                        ' ViewDetail.
                        If Me.OfferInfo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OfferInfo_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("OfferInfo")
            If toolTip = "" Then
                toolTip = "Enter OfferInfo"
            End If
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' If the hook declines and no change-request date is set, empty text is returned.
    ''' </summary>
    Public ReadOnly Property ChangeRequestDate_Formatted As String
        Get
            Dim value As String = ""
            If Me.UserGetFormattedValue("ChangeRequestDate", value) = False Then
                If Me.ChangeRequestDate.HasValue = True Then
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
                End If
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The lookup key for LKStudyMemberViewModel is the string "ChangeRequestDate"; the getter
    ''' follows the same source order as the other dates.
    ''' </summary>
    <VSEditor("tblStudyMember", "ChangeRequestDate")>
    Public Property ChangeRequestDate As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.ChangeRequestDate.HasValue = True Then
                        Return ItemModel.ChangeRequestDate
                    Else
                        Return Nothing
                    End If
                Else
                    If LKStudyMemberViewModel IsNot Nothing Then
                        Return LKStudyMemberViewModel.GetValue(Of Nullable(Of Date))("ChangeRequestDate")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Nullable(Of Date))

            Dim oldValue As Nullable(Of Date) = ItemModel.ChangeRequestDate

            ' A reported change notifies both ChangeRequestDate and ChangeRequestDate_Formatted.
            If ChangePropertyValue(ItemModel.ChangeRequestDate, value, "ChangeRequestDate") Then
                RaisePropertyChanged("ChangeRequestDate")
                RaisePropertyChanged("ChangeRequestDate_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Nullable(Of Date))("ChangeRequestDate", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property ChangeRequestDate_Label As String
        Get
            Dim text As String = ""
            If Me.UserGetLabelDsc("ChangeRequestDate", text) = False Then
                text = GetTextString("ChangeRequestDate", "Change Request Date")
            End If
            Return text
        End Get
    End Property

    Public Property ChangeRequestDate_IsChecked As Boolean
        Get
            Return Me.ChangeRequestDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.ChangeRequestDate.HasValue
            If value = False Then
                Me.ChangeRequestDate = Nothing
            Else
                ' Checking sets today's date at midnight and overwrites any earlier change-request
                ' date.
                Me.ChangeRequestDate = Date.Now.Date
            End If
            RaisePropertyChanged("ChangeRequestDate_IsChecked")
            RaisePropertyChanged("ChangeRequestDate_Visible")
            PropertyModified(Of Boolean)("ChangeRequestDate_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ChangeRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenInViewModeWhenEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' In ViewDetail a missing date hides the field; in other modes it always
                        ' shows.
                        If Me.ChangeRequestDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ChangeRequestDate_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ChangeRequestDate")
            If toolTip = "" Then
                toolTip = "Enter ChangeRequestDate"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This field is loaded lazily like OfferInfo, but through ReadChangeRequestInfo and its own
    ''' Read, Reading and Modified flags, so the two text fields load and track changes
    ''' independently.
    ''' </summary>
    <VSEditor("tblStudyMember", "ChangeRequestInfo", MaxLength:=10000)>
    Public Property ChangeRequestInfo As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(ChangeRequestInfo Value)"
            Else
                If ItemModel IsNot Nothing Then
                    If Not ItemModel.ObjectState = ObjectStateEnum.DoesNotExist Then
                        ' The Reading flag prevents a second read from starting while
                        ' ReadChangeRequestInfo is running, and the Read flag prevents any further
                        ' read after it finishes.
                        If Not ItemModel.ChangeRequestInfo_Read = True AndAlso Not ItemModel.ChangeRequestInfo_Reading = True Then
                            ReadChangeRequestInfo()
                        End If
                    End If
                    Return ItemModel.ChangeRequestInfo
                Else
                    If LKStudyMemberViewModel IsNot Nothing Then
                        Return LKStudyMemberViewModel.GetValue(Of String)("ChangeRequestInfo")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing leaves the stored text, flags and notifications untouched.
            If value Is Nothing = False Then

                Dim oldValue As String = ItemModel.ChangeRequestInfo

                If ChangePropertyValue(ItemModel.ChangeRequestInfo, value, "ChangeRequestInfo") Then
                    RaisePropertyChanged("ChangeRequestInfo")
                End If
                ' The field-level flag is set even when ChangePropertyValue reports no change.
                ItemModel.ChangeRequestInfo_Modified = True
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of String)("ChangeRequestInfo", oldValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property ChangeRequestInfo_Label As String
        Get
            Dim text As String = ""
            If Me.UserGetLabelDsc("ChangeRequestInfo", text) = False Then
                text = GetTextString("ChangeRequestInfo", "Change Request Info")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property ChangeRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenInViewModeWhenEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' Using the property here can start the lazy read; Nothing and an empty
                        ' string both count as empty.
                        If Me.ChangeRequestInfo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ChangeRequestInfo_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ChangeRequestInfo")
            If toolTip = "" Then
                toolTip = "Enter ChangeRequestInfo"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' This optional Guid reference has no formatted text, only a label, checkbox, visibility flag
    ''' and tooltip.
    ''' </summary>
    <VSEditor("tblStudyMember", "PreviousStudyMember")>
    Public Property PreviousStudyMember As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.PreviousStudyMember.HasValue = True Then
                        Return ItemModel.PreviousStudyMember
                    Else
                        Return Nothing
                    End If
                Else
                    If LKStudyMemberViewModel IsNot Nothing Then
                        Return LKStudyMemberViewModel.GetValue(Of Nullable(Of Guid))("PreviousStudyMember")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Nullable(Of Guid))
            ' The old reference is captured for PropertyModified, and the setter needs a loaded
            ' ItemModel.
            Dim oldValue As Nullable(Of Guid) = ItemModel.PreviousStudyMember
            If ChangePropertyValue(ItemModel.PreviousStudyMember, value, "PreviousStudyMember") Then
                RaisePropertyChanged("PreviousStudyMember")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Nullable(Of Guid))("PreviousStudyMember", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PreviousStudyMember_Label As String
        Get
            Dim text As String = ""
            If Me.UserGetLabelDsc("PreviousStudyMember", text) = False Then
                text = GetTextString("PreviousStudyMember", "Previous Study Member")
            End If
            Return text
        End Get
    End Property

    Public Property PreviousStudyMember_IsChecked As Boolean
        Get
            Return Me.PreviousStudyMember.HasValue
        End Get
        Set(value As Boolean)
            ' Unlike the date toggles, checking assigns nothing: True leaves PreviousStudyMember
            ' unchanged, so the checkbox still reads False until a Guid is set by other means.
            ' Unchecking clears the reference through the setter.
            Dim oldValue As Boolean = Me.PreviousStudyMember.HasValue
            If value = False Then
                Me.PreviousStudyMember = Nothing
            End If
            ' Both notifications fire even when True leaves the value unchanged, so bindings
            ' re-read the check state and visibility.
            RaisePropertyChanged("PreviousStudyMember_IsChecked")
            RaisePropertyChanged("PreviousStudyMember_Visible")
            PropertyModified(Of Boolean)("PreviousStudyMember_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property PreviousStudyMember_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousStudyMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HiddenInViewModeWhenEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewDetail Then
                        ' In ViewDetail the field is hidden when no reference is set.
                        If Me.PreviousStudyMember.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("PreviousStudyMember")
            If toolTip = "" Then
                ' A generic prompt is used when no user-defined tooltip is found.
                toolTip = "Enter PreviousStudyMember"
            End If
            Return toolTip
        End Get
    End Property

#End Region

End Class
