' Exposes one contact-activity record to data binding and keeps the record's model, its lookup
' lists and the server in step. Every field property reads from ItemModel first, then falls back
' to the lookup view model. Each setter writes into ItemModel and then flags both the model and,
' when attached, the parent collection as modified. The five large text fields are not loaded with
' the record: their getters start a one-off background read that fills the model and re-notifies
' the binding. GetItem loads the record and its two child lists, while Save runs user checks, the
' server update and then a sync copy built by UpdateLKData. The caller must assign
' ParentCollection and ItemModel before any setter runs, because setters write through both.
#Region "Imports"

Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels

#End Region

Partial Public Class ContactActivityViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Parent List "

    ''' <summary>
    ''' Backing store for ParentCollection; it is written only through the property so that the base
    ''' class's ParentListCollection always points at the same list.
    ''' </summary>
    Private m_ParentCollection As ContactActivityViewModelCollection

    ''' <summary>
    ''' Owning collection of this row view model. Lookup lists, the parent record card and the
    ''' parent container are all read through it, and Attached setters use it to flag the whole list
    ''' as modified. The design-mode factory passes a fresh empty collection here.
    ''' </summary>
    Public Property ParentCollection As ContactActivityViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            ' ChangePropertyValue is given an empty name here, so the explicit
            ' RaisePropertyChanged below supplies the notification; both steps run only when
            ' ChangePropertyValue reports a change.
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged(NameOf(ParentCollection))
                ' The base class keeps its own reference to the parent list; assigning it here,
                ' inside the change branch, keeps the two references equal after every real
                ' change.
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property


#End Region

#Region " ItemModel "

    ''' <summary>
    ''' Typed view of ItemModelBase. Both names refer to one stored model, so assigning either
    ''' replaces the record that every field property reads and writes.
    ''' </summary>
    Public Property ItemModel As ContactActivityModel
        Get
            ' Relies on the implicit narrowing of ItemModelBase to ContactActivityModel; a model
            ' of any other type would fail the conversion at run time.
            Return ItemModelBase
        End Get
        Set(value As ContactActivityModel)
            ItemModelBase = value
        End Set
    End Property


#End Region

#Region " Properties "

    ''' <summary>
    ''' Primary key of the activity. The ReadCCMail-style loaders and UpdateLKData pass this value
    ''' to the proxy, so it must hold the stored key before any lazy text field is read.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(ContactActivity))>
    Public Property ContactActivity As Guid
        Get
            ' In the designer a fixed placeholder is returned so that no model or lookup is
            ' needed.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                ' Read order is model first, then the lookup row, then the type's default. The
                ' same three-step order is used by every field getter in this class.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ContactActivity
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    ' The lookup row exposes the key under the column name "ID", not under the
                    ' property name that the other getters pass to GetValue.
                    Return LKContactActivityViewModel.GetValue(Of Guid)("ID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' The setter dereferences ItemModel without a check, so a model must already be
            ' assigned. The old value is captured first so that PropertyModified can report both
            ' sides of the change.
            Dim oldValue = ItemModel.ContactActivity
            ' ChangePropertyValue writes the new value into the model field and returns whether it
            ' differed; the binding is notified only in that case.
            If ChangePropertyValue(ItemModel.ContactActivity, value, NameOf(ContactActivity)) Then
                RaisePropertyChanged(NameOf(ContactActivity))
            End If

            ' MarkAsModified and the two Modified flags below are set even when the value was
            ' equal to the old one, so assigning an unchanged key still leaves the record dirty.
            ItemModel.MarkAsModified()

            ' When attached, the parent collection is flagged as well, so that a list-level save
            ' sees the change; an unattached row flags only itself.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            ' The final argument True marks this call as a user edit; the background loaders
            ' further down pass False for the same hook.
            PropertyModified(NameOf(ContactActivity), oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc yields no user label, the text comes from
    ''' EnsembleViewModel.GetTextString keyed by the property name, with the English default as
    ''' fallback. Every other _Label property follows this two-step lookup.
    ''' </summary>
    Public ReadOnly Property ContactActivity_Label As String
        Get
            Dim Label As String = ""
            ' UserGetLabelDsc fills Label and returns True when a user-defined label exists, so
            ' the default lookup is skipped entirely in that case.
            If Not UserGetLabelDsc(NameOf(ContactActivity), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(ContactActivity), "Contact Activity")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Visibility comes from UserCodeCheckVisibility. False and True are returned as given, Content
    ''' defers to the view mode, and any other result hides the field.
    ''' </summary>
    Public ReadOnly Property ContactActivity_Visible As Boolean
        Get
            ' The property name is the key, so a user rule written for "ContactActivity" decides
            ' this field alone.
            Select Case UserCodeCheckVisibility(NameOf(ContactActivity))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                ' For this key field both branches of the Content case return True, so Content
                ' behaves like True whatever the view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        Return True
                    Else
                        Return True
                    End If
                ' Unrecognised enum values fall here and hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip supplies a user text; when it is empty a fixed "Enter ..." prompt is
    ''' used. The same fallback applies to every _ToolTip property.
    ''' </summary>
    Public ReadOnly Property ContactActivity_ToolTip As String
        Get

            ' The tool tip is looked up by the plain property name, matching the key used for the
            ' label and visibility rules.
            Dim ToolTip As String = UserDefinedToolTip(NameOf(ContactActivity))
            ' VB string equality treats Nothing as equal to "", so a missing user tool tip also
            ' falls back to the default text.
            If ToolTip = "" Then ToolTip = "Enter ContactActivity"
            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' Short subject line, limited to 150 characters by the editor attribute. Unlike the key and
    ''' date fields, its setter ignores Nothing.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(Subject), MaxLength:=150)>
    Public Property Subject As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Subject Value)"
            Else

                If ItemModel IsNot Nothing Then
                    Return ItemModel.Subject
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of String)(NameOf(Subject))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped without any flagging, so the subject can be emptied only
            ' by assigning "" rather than Nothing.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.Subject
                If ChangePropertyValue(ItemModel.Subject, value, NameOf(Subject)) Then
                    RaisePropertyChanged(NameOf(Subject))
                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                PropertyModified(NameOf(Subject), oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(Subject), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(Subject), "Subject")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' In Select view with the Content rule, the field is hidden when the subject is empty. For
    ''' example, a model subject of Nothing compares equal to "" under VB rules and yields False;
    ''' any non-empty subject yields True.
    ''' </summary>
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subject))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' This comparison calls the Subject getter, so in Select view it reads the
                        ' model or lookup value rather than a cached copy.
                        If Subject = "" Then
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

    Public ReadOnly Property Subject_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(Subject))
            If ToolTip = "" Then ToolTip = "Enter Subject"
            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' Foreign key to a user record. UserID_UserLK resolves it against the user lookup list, and
    ''' all UserID_* display properties read from that resolved row.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(UserID))>
    Public Property UserID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                If ItemModel IsNot Nothing Then
                    Return ItemModel.UserID
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of Guid)(NameOf(UserID))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' Like the other value-type setters, this one has no Nothing guard. Assigning Nothing
            ' stores the Guid type's default.
            Dim oldValue = ItemModel.UserID
            If ChangePropertyValue(ItemModel.UserID, value, NameOf(UserID)) Then
                RaisePropertyChanged(NameOf(UserID))
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(NameOf(UserID), oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Label default text "User ID" is used only when neither a user label nor a text-store entry
    ''' exists.
    ''' </summary>
    Public ReadOnly Property UserID_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(UserID), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(UserID), "User ID")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' UserID has no Content-specific rule: both view-mode branches return True.
    ''' </summary>
    Public ReadOnly Property UserID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default prompt text when no user tool tip is defined.
    ''' </summary>
    Public ReadOnly Property UserID_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(UserID))
            If ToolTip = "" Then ToolTip = "Enter UserID"
            Return ToolTip

        End Get
    End Property


    ''' <summary>
    ''' Display text for DateStamp. A user formatter wins; otherwise the date is shown with a
    ''' two-digit day, abbreviated month name and two-digit year, using the current UI culture for
    ''' the month name.
    ''' </summary>
    Public ReadOnly Property DateStamp_Formatted As String
        Get

            Dim Text As String = ""
            If Not UserGetFormattedValue(NameOf(DateStamp), Text) Then
                ' DateStamp is a non-nullable Date, so an unset stamp still formats, as the day
                ' and month of Date.MinValue with year "01".
                Text = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateStamp)
            End If

            Return Text
        End Get
    End Property

    ''' <summary>
    ''' Timestamp of the activity. The setter also re-notifies DateStamp_Formatted so that the bound
    ''' text follows the value.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(DateStamp))>
    Public Property DateStamp As Date
        Get
            If Bootstrapper.isDesignMode Then
                ' The designer placeholder is a string that VB converts implicitly to Date; no
                ' model is consulted.
                Return "01-Jan-2000"
            Else

                If ItemModel IsNot Nothing Then
                    Return ItemModel.DateStamp
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of Date)(NameOf(DateStamp))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date)
            ' Old value captured before ChangePropertyValue overwrites the model field.
            Dim oldValue = ItemModel.DateStamp
            If ChangePropertyValue(ItemModel.DateStamp, value, NameOf(DateStamp)) Then
                RaisePropertyChanged(NameOf(DateStamp))
                ' The formatted text is derived from DateStamp, so it must be re-raised together
                ' with it or the display would keep showing the old date.
                RaisePropertyChanged(NameOf(DateStamp_Formatted))
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(NameOf(DateStamp), oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Label with default "Date Stamp", resolved through the same user-then-text-store order as the
    ''' other labels.
    ''' </summary>
    Public ReadOnly Property DateStamp_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(DateStamp), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(DateStamp), "Date Stamp")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' In Select view under the Content rule, an unset stamp hides the field.
    ''' </summary>
    Public ReadOnly Property DateStamp_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DateStamp))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Comparing a Date to Nothing in VB tests against Date.MinValue, so only a
                        ' never-set stamp counts as empty here.
                        If DateStamp = Nothing Then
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
    ''' Default prompt "Enter DateStamp" when no user tool tip is set.
    ''' </summary>
    Public ReadOnly Property DateStamp_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(DateStamp))
            If ToolTip = "" Then ToolTip = "Enter DateStamp"
            Return ToolTip

        End Get
    End Property


    ''' <summary>
    ''' Formatted text for the optional scheduled time. It stays "" when there is no value, and it
    ''' shows only the date part, so a time of day is not displayed.
    ''' </summary>
    Public ReadOnly Property ScheduledTime_Formatted As String
        Get

            Dim Text As String = ""
            If Not UserGetFormattedValue(NameOf(ScheduledTime), Text) Then
                ' The HasValue check keeps an unscheduled activity blank instead of formatting an
                ' empty nullable.
                If ScheduledTime.HasValue Then
                    Text = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ScheduledTime)
                End If
            End If

            Return Text
        End Get
    End Property

    ''' <summary>
    ''' Optional schedule. ScheduledTime_IsChecked maps a check box onto whether this has a value.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(ScheduledTime))>
    Public Property ScheduledTime As Date?
        Get
            If Bootstrapper.isDesignMode Then
                ' The designer placeholder string is converted implicitly to the nullable date.
                Return "01-Jan-2000"
            Else

                If ItemModel IsNot Nothing Then
                    Return ItemModel.ScheduledTime
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of Date?)(NameOf(ScheduledTime))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date?)
            ' The nullable old value is kept so PropertyModified can report a change from or to
            ' Nothing.
            Dim oldValue = ItemModel.ScheduledTime
            If ChangePropertyValue(ItemModel.ScheduledTime, value, NameOf(ScheduledTime)) Then
                RaisePropertyChanged(NameOf(ScheduledTime))
                ' Both the raw value and its formatted text are re-raised, because the formatted
                ' property reads ScheduledTime directly.
                RaisePropertyChanged(NameOf(ScheduledTime_Formatted))
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(NameOf(ScheduledTime), oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Label with default "Scheduled Time".
    ''' </summary>
    Public ReadOnly Property ScheduledTime_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(ScheduledTime), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(ScheduledTime), "Scheduled Time")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Check-box view of ScheduledTime: checked means a value exists. Unchecking clears it, and
    ''' checking always replaces any existing value with midnight of today, even if a time was
    ''' already set.
    ''' </summary>
    Public Property ScheduledTime_IsChecked As Boolean
        Get
            Return ScheduledTime.HasValue
        End Get
        Set(value As Boolean)
            ' The old check state is captured before the change so PropertyModified can report the
            ' box transition rather than the date.
            Dim oldValue = ScheduledTime.HasValue
            If value = False Then
                ' Clearing goes through the ScheduledTime setter, so the model is marked modified
                ' and the formatted text is re-raised.
                ScheduledTime = Nothing
            Else
                'Set it to today
                ScheduledTime = Date.Now.Date
            End If
            ' The ScheduledTime setter does not raise these two names, so they are raised here;
            ' ScheduledTime_Visible depends on HasValue in Select view.
            RaisePropertyChanged(NameOf(ScheduledTime_IsChecked))
            RaisePropertyChanged(NameOf(ScheduledTime_Visible))

            ' The change is reported under the check-box name, separately from the ScheduledTime
            ' change the setter already reported.
            PropertyModified(NameOf(ScheduledTime_IsChecked), oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' In Select view with the Content rule, an unscheduled activity hides this field.
    ''' </summary>
    Public ReadOnly Property ScheduledTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ScheduledTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' The nullable comparison uses Is Nothing, so an unset schedule yields
                        ' False while any date yields True.
                        If ScheduledTime Is Nothing Then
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
    ''' Default prompt "Enter ScheduledTime" when no user tool tip is set.
    ''' </summary>
    Public ReadOnly Property ScheduledTime_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(ScheduledTime))
            If ToolTip = "" Then ToolTip = "Enter ScheduledTime"
            Return ToolTip

        End Get
    End Property


    ''' <summary>
    ''' Display text for the completion date: blank when not completed, otherwise the same
    ''' day-month-year pattern as the other dates.
    ''' </summary>
    Public ReadOnly Property Completed_Formatted As String
        Get

            Dim Text As String = ""
            If Not UserGetFormattedValue(NameOf(Completed), Text) Then
                ' Without this check a not-completed activity would be formatted from an empty
                ' nullable; with it the text stays "".
                If Completed.HasValue Then
                    Text = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Completed)
                End If
            End If

            Return Text
        End Get
    End Property

    ''' <summary>
    ''' Optional completion date; a value means the activity is completed. Completed_IsChecked maps
    ''' a check box onto it.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(Completed))>
    Public Property Completed As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            Else

                If ItemModel IsNot Nothing Then
                    Return ItemModel.Completed
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of Date?)(NameOf(Completed))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date?)
            ' Old nullable value kept for PropertyModified.
            Dim oldValue = ItemModel.Completed
            If ChangePropertyValue(ItemModel.Completed, value, NameOf(Completed)) Then
                RaisePropertyChanged(NameOf(Completed))
                ' The formatted text depends on Completed and is re-raised with it.
                RaisePropertyChanged(NameOf(Completed_Formatted))
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(NameOf(Completed), oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Label with default "Completed".
    ''' </summary>
    Public ReadOnly Property Completed_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(Completed), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(Completed), "Completed")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Check-box view of Completed. Checking always sets the completion to midnight today,
    ''' overwriting any earlier date; unchecking clears it.
    ''' </summary>
    Public Property Completed_IsChecked As Boolean
        Get
            Return Completed.HasValue
        End Get
        Set(value As Boolean)
            ' The previous box state is recorded before the Completed setter changes the value.
            Dim oldValue = Completed.HasValue
            If value = False Then
                Completed = Nothing
            Else
                'Set it to today
                Completed = Date.Now.Date
            End If
            ' The Completed setter raises only Completed and its formatted text, so the check
            ' state and visibility are re-raised here.
            RaisePropertyChanged(NameOf(Completed_IsChecked))
            RaisePropertyChanged(NameOf(Completed_Visible))

            ' Reported under the check-box name so that user hooks can tell a box toggle from a
            ' direct date edit.
            PropertyModified(NameOf(Completed_IsChecked), oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Under the Content rule in Select view, a not-completed activity hides the field.
    ''' </summary>
    Public ReadOnly Property Completed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Completed))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Any completion date makes the field visible; Nothing hides it.
                        If Completed Is Nothing Then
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
    ''' Default prompt "Enter Completed" when no user tool tip is set.
    ''' </summary>
    Public ReadOnly Property Completed_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(Completed))
            If ToolTip = "" Then ToolTip = "Enter Completed"
            Return ToolTip

        End Get
    End Property


    ''' <summary>
    ''' Turns the stored activity type byte into display text. A user formatter's text is returned
    ''' as-is; otherwise the code is matched against ContactActivityTypeEnum members.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_Formatted As String
        Get
            Dim Text As String = ""
            If Not UserGetFormattedValue(NameOf(ContactActivityType), Text) Then
                ' Each recognised type returns directly from inside the Select, so Text is
                ' returned only when the user formatter supplied it.
                Select Case ContactActivityType
                    Case ContactActivityTypeEnum.Note
                        Return "Note"
                    Case ContactActivityTypeEnum.Task
                        Return "Task"
                    Case ContactActivityTypeEnum.PhoneCallMade
                        ' The made-call member is shown as "PhoneCall", while the received-call
                        ' member adds "Received".
                        Return "PhoneCall"
                    Case ContactActivityTypeEnum.PhoneCallReceived
                        Return "PhoneCall Received"
                    Case ContactActivityTypeEnum.EmailSent
                        Return "Email Sent"
                    Case ContactActivityTypeEnum.EmailReceived
                        Return "Email Received"
                    Case ContactActivityTypeEnum.TextSent
                        Return "Text sent"
                    Case ContactActivityTypeEnum.TextReceived
                        Return "Text Received"
                    Case ContactActivityTypeEnum.LetterSent
                        Return "Letter Sent"
                    Case ContactActivityTypeEnum.LetterReceived
                        Return "Letter Received"
                    ' A type of Nothing or any code outside the listed members shows as "".
                    Case Else
                        Return ""
                End Select
            End If
            Return Text
        End Get
    End Property

    ''' <summary>
    ''' Activity type stored as a nullable byte code, with ContactActivityTypeEnum giving the known
    ''' codes. The formatted text is re-raised on every real change.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(ContactActivityType))>
    Public Property ContactActivityType As Byte?
        Get
            ' The designer shows a fixed type code without reading a model.
            If Bootstrapper.isDesignMode Then
                Return 1
            Else

                If ItemModel IsNot Nothing Then
                    Return ItemModel.ContactActivityType
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of Byte?)(NameOf(ContactActivityType))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Byte?)
            ' Nothing is ignored before any flagging, so a set type can only be replaced by
            ' another code.
            If value Is Nothing Then Exit Property

            ' Declared as Byte? explicitly so the old value keeps a possible Nothing from a model
            ' whose type was never set.
            Dim oldValue As Byte? = ItemModel.ContactActivityType
            ' value.Value is safe to unwrap here because Nothing was rejected above.
            If ChangePropertyValue(ItemModel.ContactActivityType, value.Value, NameOf(ContactActivityType)) Then
                RaisePropertyChanged(NameOf(ContactActivityType))
                RaisePropertyChanged(NameOf(ContactActivityType_Formatted))
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            ' The reported old value may be Nothing when the type is set for the first time.
            PropertyModified(NameOf(ContactActivityType), oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Label with default "Contact Activity Type".
    ''' </summary>
    Public ReadOnly Property ContactActivityType_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(ContactActivityType), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(ContactActivityType), "Contact Activity Type")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' The type field has no Content-specific rule; both view-mode branches return True.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactActivityType))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default prompt "Enter ContactActivityType" when no user tool tip is set.
    ''' </summary>
    Public ReadOnly Property ContactActivityType_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(ContactActivityType))
            If ToolTip = "" Then ToolTip = "Enter ContactActivityType"
            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' Copy-to addresses, up to 10000 characters. This text is not loaded with the record: the
    ''' first read of a stored record starts ReadCCMail in the background and returns whatever the
    ''' model holds until the reply arrives.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(CCMail), MaxLength:=10000)>
    Public Property CCMail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CCMail Value)"
            Else

                If ItemModel IsNot Nothing Then
                    ' A newly added record has nothing stored on the server yet, so no read is
                    ' started for it.
                    If ItemModel.ObjectState <> ObjectStateEnum.Added Then
                        ' The Read flag stops a second fetch after success, and the Reading flag
                        ' stops duplicates while one is pending. After a failed read both are
                        ' False again, so the next get retries.
                        If Not ItemModel.CCMail_Read AndAlso Not ItemModel.CCMail_Reading Then
                            ReadCCMail()
                        End If
                    End If
                    ' ReadCCMail is an Async Sub and is not awaited, so this returns the model's
                    ' current value at once; ReadCCMail raises CCMail again once the stored text
                    ' is in.
                    Return ItemModel.CCMail
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of String)(NameOf(CCMail))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; "" clears the addresses and still sets the modified flags.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.CCMail
                If ChangePropertyValue(ItemModel.CCMail, value, NameOf(CCMail)) Then
                    RaisePropertyChanged(NameOf(CCMail))
                End If

                ' CCMail_Modified records an explicit edit so that UpdateLKData does not overwrite
                ' it with a server fetch before syncing.
                ItemModel.CCMail_Modified = True
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                PropertyModified(NameOf(CCMail), oldValue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Label with default "CCMail".
    ''' </summary>
    Public ReadOnly Property CCMail_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(CCMail), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(CCMail), "CCMail")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' In Select view under the Content rule, empty copy-to addresses hide the field.
    ''' </summary>
    Public ReadOnly Property CCMail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CCMail))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Evaluating CCMail here can itself start the background read for a stored
                        ' record, so the visibility may flip once ReadCCMail raises
                        ' CCMail_Visible.
                        If CCMail = "" Then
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
    ''' Default prompt "Enter CCMail" when no user tool tip is set.
    ''' </summary>
    Public ReadOnly Property CCMail_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(CCMail))
            If ToolTip = "" Then ToolTip = "Enter CCMail"
            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' Blind-copy addresses, up to 10000 characters, lazily loaded exactly as CCMail through
    ''' ReadBCCMail and its own Read and Reading flags.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(BCCMail), MaxLength:=10000)>
    Public Property BCCMail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BCCMail Value)"
            Else

                If ItemModel IsNot Nothing Then
                    ' No server read for a record in the Added state.
                    If ItemModel.ObjectState <> ObjectStateEnum.Added Then
                        ' A read is started only if none has succeeded and none is in flight.
                        If Not ItemModel.BCCMail_Read AndAlso Not ItemModel.BCCMail_Reading Then
                            ReadBCCMail()
                        End If
                    End If
                    Return ItemModel.BCCMail
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of String)(NameOf(BCCMail))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.BCCMail
                If ChangePropertyValue(ItemModel.BCCMail, value, NameOf(BCCMail)) Then
                    RaisePropertyChanged(NameOf(BCCMail))
                End If

                ' Flags the explicit edit so UpdateLKData keeps this value instead of fetching the
                ' stored one.
                ItemModel.BCCMail_Modified = True
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                PropertyModified(NameOf(BCCMail), oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property BCCMail_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(BCCMail), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(BCCMail), "BCCMail")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Hidden in Select view under the Content rule when empty; reading BCCMail here may start the
    ''' lazy load.
    ''' </summary>
    Public ReadOnly Property BCCMail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(BCCMail))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If BCCMail = "" Then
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

    Public ReadOnly Property BCCMail_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(BCCMail))
            If ToolTip = "" Then ToolTip = "Enter BCCMail"
            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' Plain-text body, up to 10000 characters, lazily loaded through ReadPlainContent with the
    ''' same one-fetch guard as the address fields.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(PlainContent), MaxLength:=10000)>
    Public Property PlainContent As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PlainContent Value)"
            Else

                If ItemModel IsNot Nothing Then
                    ' Records still in the Added state are never fetched.
                    If ItemModel.ObjectState <> ObjectStateEnum.Added Then
                        If Not ItemModel.PlainContent_Read AndAlso Not ItemModel.PlainContent_Reading Then
                            ReadPlainContent()
                        End If
                    End If
                    Return ItemModel.PlainContent
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of String)(NameOf(PlainContent))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.PlainContent
                If ChangePropertyValue(ItemModel.PlainContent, value, NameOf(PlainContent)) Then
                    RaisePropertyChanged(NameOf(PlainContent))
                End If

                ' PlainContent_Modified keeps UpdateLKData from replacing this edit with the
                ' server copy.
                ItemModel.PlainContent_Modified = True
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                PropertyModified(NameOf(PlainContent), oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property PlainContent_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(PlainContent), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(PlainContent), "Plain Content")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Under the Content rule in Select view the body is shown only when non-empty, which may first
    ''' trigger the background read.
    ''' </summary>
    Public ReadOnly Property PlainContent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PlainContent))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If PlainContent = "" Then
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

    Public ReadOnly Property PlainContent_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(PlainContent))
            If ToolTip = "" Then ToolTip = "Enter PlainContent"
            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' HTML body, up to 10000 characters, lazily loaded through ReadHTMLContent.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(HTMLContent), MaxLength:=10000)>
    Public Property HTMLContent As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(HTMLContent Value)"
            Else

                If ItemModel IsNot Nothing Then
                    If ItemModel.ObjectState <> ObjectStateEnum.Added Then
                        ' The Read and Reading flags together allow one fetch at a time and none
                        ' after success.
                        If Not ItemModel.HTMLContent_Read AndAlso Not ItemModel.HTMLContent_Reading Then
                            ReadHTMLContent()
                        End If
                    End If
                    Return ItemModel.HTMLContent
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of String)(NameOf(HTMLContent))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.HTMLContent
                If ChangePropertyValue(ItemModel.HTMLContent, value, NameOf(HTMLContent)) Then
                    RaisePropertyChanged(NameOf(HTMLContent))
                End If

                ' Marks the HTML body as edited so UpdateLKData syncs this value instead of a
                ' fetched one.
                ItemModel.HTMLContent_Modified = True
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                PropertyModified(NameOf(HTMLContent), oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property HTMLContent_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(HTMLContent), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(HTMLContent), "HTMLContent")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Hidden in Select view under the Content rule when the HTML body is empty.
    ''' </summary>
    Public ReadOnly Property HTMLContent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HTMLContent))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If HTMLContent = "" Then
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

    Public ReadOnly Property HTMLContent_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(HTMLContent))
            If ToolTip = "" Then ToolTip = "Enter HTMLContent"
            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' Substitution tag text, up to 10000 characters, lazily loaded through ReadSubstitutionTags.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(SubstitutionTags), MaxLength:=10000)>
    Public Property SubstitutionTags As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SubstitutionTags Value)"
            Else

                If ItemModel IsNot Nothing Then
                    If ItemModel.ObjectState <> ObjectStateEnum.Added Then
                        ' Fetch only when no successful read and no pending read exist.
                        If Not ItemModel.SubstitutionTags_Read AndAlso Not ItemModel.SubstitutionTags_Reading Then
                            ReadSubstitutionTags()
                        End If
                    End If
                    Return ItemModel.SubstitutionTags
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of String)(NameOf(SubstitutionTags))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.SubstitutionTags
                If ChangePropertyValue(ItemModel.SubstitutionTags, value, NameOf(SubstitutionTags)) Then
                    RaisePropertyChanged(NameOf(SubstitutionTags))
                End If

                ' Flags the edit so UpdateLKData does not fetch over it.
                ItemModel.SubstitutionTags_Modified = True
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                PropertyModified(NameOf(SubstitutionTags), oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property SubstitutionTags_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(SubstitutionTags), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(SubstitutionTags), "Substitution Tags")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Under the Content rule in Select view the tags are shown only when non-empty.
    ''' </summary>
    Public ReadOnly Property SubstitutionTags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SubstitutionTags))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If SubstitutionTags = "" Then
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

    Public ReadOnly Property SubstitutionTags_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(SubstitutionTags))
            If ToolTip = "" Then ToolTip = "Enter SubstitutionTags"
            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' Sender address, up to 255 characters. It is loaded with the record, so unlike the large text
    ''' fields there is no lazy read.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(FromAddress), MaxLength:=255)>
    Public Property FromAddress As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FromAddress Value)"
            Else

                If ItemModel IsNot Nothing Then
                    Return ItemModel.FromAddress
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of String)(NameOf(FromAddress))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; assign "" to clear the sender.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.FromAddress
                If ChangePropertyValue(ItemModel.FromAddress, value, NameOf(FromAddress)) Then
                    RaisePropertyChanged(NameOf(FromAddress))
                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                PropertyModified(NameOf(FromAddress), oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property FromAddress_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(FromAddress), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(FromAddress), "From Address")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' In Select view under the Content rule, an empty sender hides the field.
    ''' </summary>
    Public ReadOnly Property FromAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FromAddress))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If FromAddress = "" Then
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

    Public ReadOnly Property FromAddress_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(FromAddress))
            If ToolTip = "" Then ToolTip = "Enter FromAddress"
            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' Message identifier, up to 100 characters, loaded with the record.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(ProviderMessageID), MaxLength:=100)>
    Public Property ProviderMessageID As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ProviderMessageID Value)"
            Else

                If ItemModel IsNot Nothing Then
                    Return ItemModel.ProviderMessageID
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of String)(NameOf(ProviderMessageID))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, as for the other string fields.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.ProviderMessageID
                If ChangePropertyValue(ItemModel.ProviderMessageID, value, NameOf(ProviderMessageID)) Then
                    RaisePropertyChanged(NameOf(ProviderMessageID))
                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                PropertyModified(NameOf(ProviderMessageID), oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ProviderMessageID_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(ProviderMessageID), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(ProviderMessageID), "Provider Message ID")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Hidden in Select view under the Content rule when empty.
    ''' </summary>
    Public ReadOnly Property ProviderMessageID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProviderMessageID))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If ProviderMessageID = "" Then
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

    Public ReadOnly Property ProviderMessageID_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(ProviderMessageID))
            If ToolTip = "" Then ToolTip = "Enter ProviderMessageID"
            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' Retry counter held in a Byte, so it can hold values from 0 to 255 only.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(RetryNo))>
    Public Property RetryNo As Byte
        Get
            If Bootstrapper.isDesignMode Then
                ' The designer shows a fixed count.
                Return 1
            Else

                If ItemModel IsNot Nothing Then
                    Return ItemModel.RetryNo
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of Byte)(NameOf(RetryNo))
                Else
                    ' With neither a model nor a lookup row, VB converts Nothing to 0 for a Byte.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Byte)
            ' No Nothing guard, as Byte cannot be Nothing; the old count is reported to
            ' PropertyModified.
            Dim oldValue = ItemModel.RetryNo
            If ChangePropertyValue(ItemModel.RetryNo, value, NameOf(RetryNo)) Then
                RaisePropertyChanged(NameOf(RetryNo))
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(NameOf(RetryNo), oldValue, True)

        End Set
    End Property

    Public ReadOnly Property RetryNo_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(RetryNo), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(RetryNo), "Retry No")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' The counter has no Content rule; both view-mode branches return True.
    ''' </summary>
    Public ReadOnly Property RetryNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RetryNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RetryNo_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(RetryNo))
            If ToolTip = "" Then ToolTip = "Enter RetryNo"
            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' Optional link to a campaign stage. CampaignStage_CampaignStageLK resolves it against the
    ''' stage lookup list, and CampaignStage_IsChecked toggles whether it has a value.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(CampaignStage))>
    Public Property CampaignStage As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                If ItemModel IsNot Nothing Then
                    Return ItemModel.CampaignStage
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of Guid?)(NameOf(CampaignStage))
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' Nullable old value, so a change from no stage to a stage is reported with Nothing as
            ' the old side.
            Dim oldValue = ItemModel.CampaignStage
            If ChangePropertyValue(ItemModel.CampaignStage, value, NameOf(CampaignStage)) Then
                RaisePropertyChanged(NameOf(CampaignStage))
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(NameOf(CampaignStage), oldValue, True)

        End Set
    End Property

    Public ReadOnly Property CampaignStage_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(CampaignStage), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(CampaignStage), "Campaign Stage")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Check-box view of CampaignStage. Unchecking clears the stage. Checking picks the first
    ''' available stage, or shows a message and leaves the stage unset when none is available, in
    ''' which case the box reads back unchecked.
    ''' </summary>
    Public Property CampaignStage_IsChecked As Boolean
        Get
            Return CampaignStage.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = CampaignStage.HasValue
            ' Clearing goes through the CampaignStage setter, so the model and parent are flagged.
            If value = False Then
                CampaignStage = Nothing
            Else
                ' AvailableCampaignStageLK excludes archived stages unless a user override
                ' supplies the list, so only archived stages also count as none here.
                If AvailableCampaignStageLK.Count = 0 Then
                    DisplayMessage($"Select {CampaignStage_Label}", $"No 'Campaign Stages' found. Please close this form and define at least one 'Campaign Stage' in order to select this option")
                Else
                    ' Assigning the lookup row goes through its setter, which writes the row's ID
                    ' into CampaignStage; with stages A and B available, checking the box links A.
                    CampaignStage_CampaignStageLK = AvailableCampaignStageLK(0)
                    RaisePropertyChanged(NameOf(CampaignStage_CampaignStageLK))
                End If

            End If
            ' Raised on both branches, so a failed check after the message refreshes the box back
            ' to its unchecked state.
            RaisePropertyChanged(NameOf(CampaignStage_IsChecked))
            RaisePropertyChanged(NameOf(CampaignStage_Visible))

            ' Reports the previous HasValue state under the check-box name.
            PropertyModified(NameOf(CampaignStage_IsChecked), oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Under the Content rule in Select view, the field is hidden when no stage is linked.
    ''' </summary>
    Public ReadOnly Property CampaignStage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CampaignStage))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Nullable test: any stage value shows the field, Nothing hides it.
                        If CampaignStage Is Nothing Then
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

    Public ReadOnly Property CampaignStage_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(CampaignStage))
            If ToolTip = "" Then ToolTip = "Enter CampaignStage"
            Return ToolTip

        End Get
    End Property

    ''' <summary>
    ''' Archive flag of the activity; lookup lists elsewhere filter rows by their own Archive flag.
    ''' </summary>
    <VSEditor("tblContactActivity", NameOf(Archive))>
    Public Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else

                If ItemModel IsNot Nothing Then
                    Return ItemModel.Archive
                ElseIf LKContactActivityViewModel IsNot Nothing Then
                    Return LKContactActivityViewModel.GetValue(Of Boolean)(NameOf(Archive))
                Else
                    ' With neither a model nor a lookup row, Nothing converts to False for a
                    ' Boolean.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Boolean)
            Dim oldValue = ItemModel.Archive
            If ChangePropertyValue(ItemModel.Archive, value, NameOf(Archive)) Then
                RaisePropertyChanged(NameOf(Archive))
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(NameOf(Archive), oldValue, True)

        End Set
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(Archive), Label) Then
                Label = EnsembleViewModel.GetTextString(NameOf(Archive), "Archive")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' The archive flag has no Content rule; both view-mode branches return True.
    ''' </summary>
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Archive_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip(NameOf(Archive))
            If ToolTip = "" Then ToolTip = "Enter Archive"
            Return ToolTip

        End Get
    End Property

#End Region

#Region " Linked Tables "

    ''' <summary>
    ''' Child list of activity items, created in ViewModelInitialisation and filled by
    ''' LoadLinkedTables from the model's item models.
    ''' </summary>
    Public Property ContactActivityItemViewModelCollection As ContactActivityItemViewModelCollection

    Private m_CurrentContactActivityItemViewModel As ContactActivityItemViewModel

    ''' <summary>
    ''' Currently selected item row; notification fires only when ChangePropertyValue reports a
    ''' different object.
    ''' </summary>
    Public Property CurrentContactActivityItemViewModel As ContactActivityItemViewModel
        Get
            Return m_CurrentContactActivityItemViewModel
        End Get
        Set(value As ContactActivityItemViewModel)
            If ChangePropertyValue(m_CurrentContactActivityItemViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentContactActivityItemViewModel))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Child list of attachments, created and filled in the same way as the item list.
    ''' </summary>
    Public Property ContactActivityAttachmentViewModelCollection As ContactActivityAttachmentViewModelCollection

    Private m_CurrentContactActivityAttachmentViewModel As ContactActivityAttachmentViewModel

    ''' <summary>
    ''' Currently selected attachment row; notification fires only on an actual change of selection.
    ''' </summary>
    Public Property CurrentContactActivityAttachmentViewModel As ContactActivityAttachmentViewModel
        Get
            Return m_CurrentContactActivityAttachmentViewModel
        End Get
        Set(value As ContactActivityAttachmentViewModel)
            If ChangePropertyValue(m_CurrentContactActivityAttachmentViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentContactActivityAttachmentViewModel))
            End If
        End Set
    End Property

#End Region

#Region " User Form Dimensions "

    ''' <summary>
    ''' Form width: a positive user-stored width wins, while zero or negative falls back to 800.
    ''' UserGetFormWidth is called twice when positive.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    ''' <summary>
    ''' Form height: a positive user value wins, otherwise 710.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 710
            End If
        End Get
    End Property

#End Region

#Region "Lookup VMs"

    Private Property vmLK As ObjectModel.ObservableCollection(Of ILKContactActivityViewModel)

    ''' <summary>
    ''' Typed access to the base class's LKViewModel, which InitLookupViewModel fills; the field
    ''' getters fall back to it when no ItemModel is set.
    ''' </summary>
    Public ReadOnly Property LKContactActivityViewModel As LKContactActivityViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Record card that owns the parent collection, or Nothing for a row not created inside a
    ''' collection; passed to both child collections at initialisation.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If

        End Get
    End Property

    ''' <summary>
    ''' Container view model of the parent collection, or Nothing without a parent; also handed to
    ''' the child collections.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel

            End If
        End Get
    End Property


#End Region


#Region " Constructor "

    ''' <summary>
    ''' Builds a row for a given collection. With Attach True the row joins the collection's vmList
    ''' immediately, and setters then flag the collection as modified.
    ''' </summary>
    Sub New(ParentCollection As ContactActivityViewModelCollection, Attach As Boolean)

        ' Assigned through the property so that the base class's ParentListCollection is set too;
        ' this must precede initialisation, where the child collections read the parent record
        ' card and container through it.
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach


        ' Only attached rows are added to the parent's list; an unattached row keeps its parent
        ' reference for lookups but stays out of the list.
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If

        ' Runs after the parent and attach state are set, because initialisation reads both
        ' through ParentRecordCardViewModel and ParentContainerViewModel.
        ViewModelInitialisation()

    End Sub

    ''' <summary>
    ''' Resets the tab, sets the item type text, builds the toolbar outside the designer and creates
    ''' both child collections owned by this row.
    ''' </summary>
    Private Sub ViewModelInitialisation()

        SelectedTabIndex = 0

        ItemTypeDsc = "ContactActivitys"

        ' Toolbar definitions are skipped in the designer, where no runtime services exist.
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If

        '###MODEL-LINKED-LISTS-CREATE-HEADER
        ContactActivityItemViewModelCollection = New ContactActivityItemViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, Me, True)
        ' Changes to the child item list are routed to LinkedTable_CollectionChanged, so adding or
        ' removing a child is seen by this row.
        AddHandler ContactActivityItemViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
        '###MODEL-LINKED-LISTS-CREATE-FOOTER

        '###MODEL-LINKED-LISTS-CREATE-HEADER
        ContactActivityAttachmentViewModelCollection = New ContactActivityAttachmentViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, Me, True)
        ' Attachment list changes go to the same handler as item list changes.
        AddHandler ContactActivityAttachmentViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
        '###MODEL-LINKED-LISTS-CREATE-FOOTER

    End Sub

    ''' <summary>
    ''' Loads the linked tables 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub LoadLinkedTables()

        '###MODEL-LINKED-LISTS-LOAD-HEADER
        If ContactActivityItemViewModelCollection IsNot Nothing Then ContactActivityItemViewModelCollection.LoadDependantList(ItemModel.ContactActivityItemModels)
        '###MODEL-LINKED-LISTS-LOAD-FOOTER

        '###MODEL-LINKED-LISTS-LOAD-HEADER
        If ContactActivityAttachmentViewModelCollection IsNot Nothing Then ContactActivityAttachmentViewModelCollection.LoadDependantList(ItemModel.ContactActivityAttachmentModels)
        '###MODEL-LINKED-LISTS-LOAD-FOOTER

    End Sub

    ''' <summary>
    ''' Creates a child item on the model, wraps it in a row view model inside the item collection
    ''' and marks this record as modified. The model side is created first so the collection wraps
    ''' an existing model.
    ''' </summary>
    Public Function AddContactActivityItem() As ContactActivityItemViewModel

        ' ItemModel must already be set; the model builds the new child record.
        Dim mdl As ContactActivityItemModel = ItemModel.AddContactActivityItem()
        Dim vm As ContactActivityItemViewModel = ContactActivityItemViewModelCollection.Add(mdl)

        ' Only this row's flag is set here; the parent collection is not flagged by this method.
        Modified = True
        Return vm

    End Function

    ''' <summary>
    ''' Same flow as AddContactActivityItem for attachments: model first, then the wrapping view
    ''' model, then the modified flag.
    ''' </summary>
    Public Function AddContactActivityAttachment() As ContactActivityAttachmentViewModel

        Dim mdl As ContactActivityAttachmentModel = ItemModel.AddContactActivityAttachment()
        Dim vm As ContactActivityAttachmentViewModel = ContactActivityAttachmentViewModelCollection.Add(mdl)

        Modified = True
        Return vm

    End Function

    ''' <summary>
    ''' Gives the base class a lookup view model with an empty lookup model, so
    ''' LKContactActivityViewModel is never Nothing after this runs.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()

        Dim LKVm = New LKContactActivityViewModel
        ' The lookup model is assigned before LKViewModel is set, so the stored lookup view model
        ' already has a model when it becomes visible.
        LKVm.LKContactActivityModel = New LKContactActivityModel
        LKViewModel = LKVm

    End Sub

    ''' <summary>
    ''' User lookup rows. With a parent collection the shared list is returned and the local field
    ''' is ignored; without one, the list set here, for example by LoadLookups, is used.
    ''' </summary>
    Public Property UserLK As List(Of LKUserViewModel)
        Get
            ' Rows inside a collection share one user list held by the collection, rather than one
            ' copy per row.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.UserLK
            Else
                Return m_UserLK
            End If
        End Get
        Set(value As List(Of LKUserViewModel))
            ' The setter always writes the local field and raises the name "User", even when the
            ' getter would still return the parent's list.
            If ChangePropertyValue(m_UserLK, value, "") Then
                RaisePropertyChanged("User")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Local user list used only when the row has no parent collection.
    ''' </summary>
    Private m_UserLK As List(Of LKUserViewModel)

    ''' <summary>
    ''' Users offered for selection. A list from GetAvailableLK takes priority; otherwise archived
    ''' users are filtered out; with no user list at all the result is Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            ' GetAvailableLK returns Nothing when no override list exists, and only then does the
            ' archive filter below apply.
            Dim lst = GetAvailableLK(Of LKUserViewModel)()
            If lst IsNot Nothing Then
                Return lst.ToList
            Else
                If UserLK IsNot Nothing Then
                    ' For example, a lookup of three users with one archived yields a two-row
                    ' list; a new list is built on every read.
                    Return (From x In UserLK Where Not x.Archive).ToList
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' Campaign stage lookup rows, shared from the parent collection when there is one and held
    ''' locally otherwise.
    ''' </summary>
    Public Property CampaignStageLK As List(Of LKCampaignStageViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.CampaignStageLK
            Else
                Return m_CampaignStageLK
            End If
        End Get
        Set(value As List(Of LKCampaignStageViewModel))
            ' On a real change the setter notifies CampaignStage rather than the list name, so
            ' bindings on the linked stage refresh.
            If ChangePropertyValue(m_CampaignStageLK, value, "") Then
                RaisePropertyChanged(NameOf(CampaignStage))
            End If
        End Set
    End Property

    Private m_CampaignStageLK As List(Of LKCampaignStageViewModel)

    ''' <summary>
    ''' Stages offered for selection: the override list when present, else non-archived stages, else
    ''' Nothing. CampaignStage_IsChecked relies on this list's Count.
    ''' </summary>
    Public ReadOnly Property AvailableCampaignStageLK As List(Of LKCampaignStageViewModel)
        Get
            Dim lst = GetAvailableLK(Of LKCampaignStageViewModel)()
            If lst IsNot Nothing Then
                Return lst.ToList
            Else
                If CampaignStageLK IsNot Nothing Then
                    ' Archived stages are removed, so a lookup holding only archived stages gives
                    ' an empty list.
                    Return (From x In CampaignStageLK Where Not x.Archive).ToList
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

#End Region

#Region " Linked ViewModel Interfaces " '###MODEL-LINKED-INTERFACES

    ''' <summary>
    ''' Cached lookup row for UserID; it is reused while its ID still equals UserID and searched
    ''' again otherwise.
    ''' </summary>
    Private m_UserID_UserLK As LKUserViewModel
    ''' <summary>
    ''' Resolves UserID to a user lookup row. The getter returns the owning user card's own row when
    ''' the parent record card is a UserViewModel, otherwise searches the lookup list. The setter
    ''' writes the chosen row's ID back to UserID.
    ''' </summary>
    Public Property UserID_UserLK As LKUserViewModel
        Get
            ' GetType equality matches only an exact UserViewModel, not a subclass; in that case
            ' the parent card's own lookup row is returned without comparing IDs.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType = GetType(UserViewModel) Then
                Return DirectCast(ParentCollection.ParentRecordCardViewModel, UserViewModel).LKUserViewModel
            End If

            ' Inside a collection whose user list has not been loaded, no row can be resolved yet.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.UserLK Is Nothing Then
                Return Nothing
            End If

            ' Standalone rows need their own UserLK, filled by LoadLookups, before anything can be
            ' resolved.
            If ParentCollection Is Nothing AndAlso UserLK Is Nothing Then
                Return Nothing
            End If

            ' The cache is cleared before searching, so a UserID with no matching row yields
            ' Nothing rather than the previous user.
            If m_UserID_UserLK Is Nothing OrElse m_UserID_UserLK.ID <> UserID Then
                m_UserID_UserLK = Nothing
                If ParentCollection IsNot Nothing Then
                    ' Linear search through the shared list; the first row whose ID equals UserID
                    ' wins.
                    For Each vm In ParentCollection.UserLK
                        If vm.ID = UserID Then
                            m_UserID_UserLK = vm
                            Exit For
                        End If
                    Next
                Else
                    ' Same search through the row's own list when there is no parent collection.
                    For Each vm In UserLK
                        If vm.ID = UserID Then
                            m_UserID_UserLK = vm
                            Exit For
                        End If
                    Next
                End If
            End If

            ' May still be Nothing when the user list lacks the ID, and all UserID_* display
            ' properties then return Nothing or False.
            Return m_UserID_UserLK
        End Get
        Set(value As LKUserViewModel)
            ' The cache is overwritten even with Nothing, but UserID is left untouched in that
            ' case.
            m_UserID_UserLK = value
            ' UserID is written only when the row's ID differs, so selecting the already-linked
            ' user changes nothing.
            If m_UserID_UserLK IsNot Nothing AndAlso UserID <> m_UserID_UserLK.ID Then
                UserID = m_UserID_UserLK.ID
                ' The UserID setter has already flagged the model and this row; here the parent is
                ' flagged when attached, or this row again otherwise.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the linked user, or Nothing when the user cannot be resolved.
    ''' </summary>
    Public ReadOnly Property UserID_DisplayName As String '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            ' Each read goes through UserID_UserLK, so a changed UserID is reflected on the next
            ' read without extra notification code.
            Dim Lk = UserID_UserLK
            If Lk Is Nothing Then
                Return Nothing
            Else
                Return Lk.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Email signature of the linked user, read-only here and taken from the resolved lookup row.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property UserID_EmailSignature As String '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return "(EmailSignature Value)"
            End If

            Dim Lk = UserID_UserLK
            If Lk Is Nothing Then
                Return Nothing
            Else
                Return Lk.EmailSignature
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user label key is the full property name, but the text-store fallback uses the plain
    ''' column name "EmailSignature".
    ''' </summary>
    Public ReadOnly Property UserID_EmailSignature_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(UserID_EmailSignature), Label) Then
                ' Keyed by column name, so every view model sharing that key gets the same default
                ' text.
                Label = EnsembleViewModel.GetTextString("EmailSignature", "Email Signature")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Under the Content rule in Select view, a missing or empty signature hides the field; an
    ''' unresolved user counts as empty.
    ''' </summary>
    Public ReadOnly Property UserID_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_EmailSignature))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If UserID_EmailSignature = "" Then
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
    ''' Whether the linked user has a licence allocated; False when the user cannot be resolved.
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property UserID_LicenceAllocated As Boolean '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If

            Dim Lk = UserID_UserLK
            If Lk Is Nothing Then
                ' An unresolved user reads as not licensed rather than Nothing.
                Return False
            Else
                Return Lk.LicenceAllocated
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "LicenceAllocated" text entry.
    ''' </summary>
    Public ReadOnly Property UserID_LicenceAllocated_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(UserID_LicenceAllocated), Label) Then
                Label = EnsembleViewModel.GetTextString("LicenceAllocated", "Licence Allocated")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' This flag has no Content rule; both view-mode branches return True.
    ''' </summary>
    Public ReadOnly Property UserID_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_LicenceAllocated))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Theme of the linked user, Nothing when unresolved.
    ''' </summary>
    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property UserID_Theme As String '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Theme Value)"
            End If

            Dim Lk = UserID_UserLK
            If Lk Is Nothing Then
                Return Nothing
            Else
                Return Lk.Theme
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "Theme" text entry.
    ''' </summary>
    Public ReadOnly Property UserID_Theme_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(UserID_Theme), Label) Then
                Label = EnsembleViewModel.GetTextString("Theme", "Theme")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Under the Content rule in Select view, hidden when the user has no theme or cannot be
    ''' resolved.
    ''' </summary>
    Public ReadOnly Property UserID_Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_Theme))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If UserID_Theme = "" Then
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
    ''' Work email from the linked user's lookup row, read-only.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property UserID_WorkEmail As String '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WorkEmail Value)"
            End If

            Dim Lk = UserID_UserLK
            If Lk Is Nothing Then
                Return Nothing
            Else
                Return Lk.WorkEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "WorkEmail" text entry.
    ''' </summary>
    Public ReadOnly Property UserID_WorkEmail_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(UserID_WorkEmail), Label) Then
                Label = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Hidden in Select view under the Content rule when the work email is empty.
    ''' </summary>
    Public ReadOnly Property UserID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If UserID_WorkEmail = "" Then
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
    ''' Email of the linked user, read from the same lookup row.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property UserID_Email As String '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            End If

            Dim Lk = UserID_UserLK
            If Lk Is Nothing Then
                Return Nothing
            Else
                Return Lk.Email
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "Email" text entry.
    ''' </summary>
    Public ReadOnly Property UserID_Email_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(UserID_Email), Label) Then
                Label = EnsembleViewModel.GetTextString("Email", "Email")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Hidden in Select view under the Content rule when the email is empty or the user is
    ''' unresolved.
    ''' </summary>
    Public ReadOnly Property UserID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If UserID_Email = "" Then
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
    ''' Title of the linked user, Nothing when unresolved.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property UserID_Title As String '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            End If

            Dim Lk = UserID_UserLK
            If Lk Is Nothing Then
                Return Nothing
            Else
                Return Lk.Title
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "Title" text entry.
    ''' </summary>
    Public ReadOnly Property UserID_Title_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(UserID_Title), Label) Then
                Label = EnsembleViewModel.GetTextString("Title", "Title")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Content rule in Select view hides an empty title.
    ''' </summary>
    Public ReadOnly Property UserID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If UserID_Title = "" Then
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
    ''' First name of the linked user.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property UserID_FirstName As String '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            End If

            Dim Lk = UserID_UserLK
            If Lk Is Nothing Then
                Return Nothing
            Else
                Return Lk.FirstName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "FirstName" text entry.
    ''' </summary>
    Public ReadOnly Property UserID_FirstName_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(UserID_FirstName), Label) Then
                Label = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Content rule in Select view hides an empty first name.
    ''' </summary>
    Public ReadOnly Property UserID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If UserID_FirstName = "" Then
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
    ''' Last name of the linked user.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property UserID_LastName As String '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            End If

            Dim Lk = UserID_UserLK
            If Lk Is Nothing Then
                Return Nothing
            Else
                Return Lk.LastName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "LastName" text entry.
    ''' </summary>
    Public ReadOnly Property UserID_LastName_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(UserID_LastName), Label) Then
                Label = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Content rule in Select view hides an empty last name.
    ''' </summary>
    Public ReadOnly Property UserID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If UserID_LastName = "" Then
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
    ''' First mobile number of the linked user.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property UserID_Mobile1 As String '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            End If

            Dim Lk = UserID_UserLK
            If Lk Is Nothing Then
                Return Nothing
            Else
                Return Lk.Mobile1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "Mobile1" text entry.
    ''' </summary>
    Public ReadOnly Property UserID_Mobile1_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(UserID_Mobile1), Label) Then
                Label = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Content rule in Select view hides an empty mobile number.
    ''' </summary>
    Public ReadOnly Property UserID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If UserID_Mobile1 = "" Then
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
    ''' Nullable contact ID held by the linked user's lookup row.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property UserID_ZendevioContactID As Guid? '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                ' The designer gets a fixed placeholder value here.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim Lk = UserID_UserLK
            If Lk Is Nothing Then
                Return Nothing
            Else
                Return Lk.ZendevioContactID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "ZendevioContactID" text entry.
    ''' </summary>
    Public ReadOnly Property UserID_ZendevioContactID_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(UserID_ZendevioContactID), Label) Then
                Label = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Content rule in Select view hides the field when the ID is Nothing, including when the user
    ''' is unresolved.
    ''' </summary>
    Public ReadOnly Property UserID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If UserID_ZendevioContactID Is Nothing Then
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
    ''' Whether all communication is blocked for the linked user; False when unresolved.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property UserID_BlockAllCommunication As Boolean '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If

            Dim Lk = UserID_UserLK
            If Lk Is Nothing Then
                Return False
            Else
                Return Lk.BlockAllCommunication
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "BlockAllCommunication" text entry.
    ''' </summary>
    Public ReadOnly Property UserID_BlockAllCommunication_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(UserID_BlockAllCommunication), Label) Then
                Label = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' This flag has no Content rule; both view-mode branches return True.
    ''' </summary>
    Public ReadOnly Property UserID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive flag of the linked user, distinct from this activity's own Archive; False when
    ''' unresolved.
    ''' </summary>
    <VSEditor("tblUser", "Archive")>
    Public ReadOnly Property UserID_Archive As Boolean '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If

            Dim Lk = UserID_UserLK
            If Lk Is Nothing Then
                Return False
            Else
                Return Lk.Archive
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the shared "Archive" text entry, the same key as the activity's own
    ''' Archive label.
    ''' </summary>
    Public ReadOnly Property UserID_Archive_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(UserID_Archive), Label) Then
                Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' This flag has no Content rule; both view-mode branches return True.
    ''' </summary>
    Public ReadOnly Property UserID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Cached stage lookup row for CampaignStage, refreshed when its ID no longer matches.
    ''' </summary>
    Private m_CampaignStage_CampaignStageLK As LKCampaignStageViewModel
    ''' <summary>
    ''' Resolves CampaignStage to a stage lookup row, returning Nothing whenever no stage is linked.
    ''' The setter writes the row's ID into CampaignStage, which CampaignStage_IsChecked uses to
    ''' link a default stage.
    ''' </summary>
    Public Property CampaignStage_CampaignStageLK As LKCampaignStageViewModel
        Get
            ' Unlike the user resolver, everything is skipped when the key is Nothing, so the
            ' cached row is not consulted for an unlinked activity.
            If CampaignStage IsNot Nothing Then
                ' An exact CampaignStageViewModel parent card supplies its own lookup row
                ' directly.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType = GetType(CampaignStageViewModel) Then
                    Return DirectCast(ParentCollection.ParentRecordCardViewModel, CampaignStageViewModel).LKCampaignStageViewModel
                End If

                ' Nothing while the shared stage list has not been loaded.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.CampaignStageLK Is Nothing Then
                    Return Nothing
                End If

                ' A standalone row needs its own stage list first.
                If ParentCollection Is Nothing AndAlso CampaignStageLK Is Nothing Then
                    Return Nothing
                End If
                ' Unlike the user resolver, the cache is not cleared before the search, so if no
                ' row matches the new stage the previously cached row is returned.
                If m_CampaignStage_CampaignStageLK Is Nothing OrElse (Not m_CampaignStage_CampaignStageLK.ID = CampaignStage) Then
                    If ParentCollection IsNot Nothing Then
                        ' First row with a matching ID is taken.
                        For Each vm In ParentCollection.CampaignStageLK
                            If vm.ID = CampaignStage Then
                                m_CampaignStage_CampaignStageLK = vm
                                Exit For
                            End If
                        Next
                    Else
                        ' Same search through the row's own stage list.
                        For Each vm In CampaignStageLK
                            If vm.ID = CampaignStage Then
                                m_CampaignStage_CampaignStageLK = vm
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_CampaignStage_CampaignStageLK
            Else
                ' No linked stage means no lookup row.
                Return Nothing
            End If

        End Get
        Set(value As LKCampaignStageViewModel)
            ' The cache is replaced even when the value is Nothing; CampaignStage is not cleared
            ' in that case.
            m_CampaignStage_CampaignStageLK = value
            ' CampaignStage is written when it is unset or holds a different ID; with an unset
            ' stage and row B chosen, CampaignStage becomes B's ID.
            If m_CampaignStage_CampaignStageLK IsNot Nothing AndAlso (CampaignStage <> m_CampaignStage_CampaignStageLK.ID Or CampaignStage Is Nothing) Then
                CampaignStage = m_CampaignStage_CampaignStageLK.ID
                ' The CampaignStage setter already flagged this row and the model; this adds the
                ' parent flag when attached.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the linked stage, Nothing without a linked or resolvable stage.
    ''' </summary>
    Public ReadOnly Property CampaignStage_DisplayName As String '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            Dim Lk = CampaignStage_CampaignStageLK
            If Lk Is Nothing Then
                Return Nothing
            Else
                Return Lk.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Stage description from the stage lookup row.
    ''' </summary>
    <VSEditor("tblCampaignStage", "CampaignStageDsc", MaxLength:=100)>
    Public ReadOnly Property CampaignStage_CampaignStageDsc As String '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CampaignStageDsc Value)"
            End If

            Dim Lk = CampaignStage_CampaignStageLK
            If Lk Is Nothing Then
                Return Nothing
            Else
                Return Lk.CampaignStageDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "CampaignStageDsc" entry with default text "Campaign Stage".
    ''' </summary>
    Public ReadOnly Property CampaignStage_CampaignStageDsc_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(CampaignStage_CampaignStageDsc), Label) Then
                Label = EnsembleViewModel.GetTextString("CampaignStageDsc", "Campaign Stage")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Content rule in Select view hides an empty or unresolved description.
    ''' </summary>
    Public ReadOnly Property CampaignStage_CampaignStageDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CampaignStage_CampaignStageDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If CampaignStage_CampaignStageDsc = "" Then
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
    ''' Campaign key of the linked stage.
    ''' </summary>
    <VSEditor("tblCampaignStage", "Campaign")>
    Public ReadOnly Property CampaignStage_Campaign As Guid '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim Lk = CampaignStage_CampaignStageLK
            If Lk Is Nothing Then
                ' With no resolved stage, Nothing converts to the Guid type's default.
                Return Nothing
            Else
                Return Lk.Campaign
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "Campaign" text entry.
    ''' </summary>
    Public ReadOnly Property CampaignStage_Campaign_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(CampaignStage_Campaign), Label) Then
                Label = EnsembleViewModel.GetTextString("Campaign", "Campaign")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' This key has no Content rule; both view-mode branches return True.
    ''' </summary>
    Public ReadOnly Property CampaignStage_Campaign_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CampaignStage_Campaign))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date of the linked stage.
    ''' </summary>
    <VSEditor("tblCampaignStage", "CampaignStageDate")>
    Public ReadOnly Property CampaignStage_CampaignStageDate As DateTime '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                ' Placeholder string converted implicitly to DateTime for the designer.
                Return "01-Jan-2000"
            End If

            Dim Lk = CampaignStage_CampaignStageLK
            If Lk Is Nothing Then
                ' An unresolved stage gives DateTime's default, which the visibility rule below
                ' treats as empty.
                Return Nothing
            Else
                Return Lk.CampaignStageDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted stage date using the same day-month-year pattern as the activity dates; a user
    ''' formatter wins.
    ''' </summary>
    Public ReadOnly Property CampaignStage_CampaignStageDate_Formatted As String
        Get
            Dim Text As String = ""

            If Not UserGetFormattedValue(NameOf(CampaignStage_CampaignStageDate), Text) Then
                ' No HasValue check is needed for this non-nullable date, so an unresolved stage
                ' formats as the default date.
                Text = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CampaignStage_CampaignStageDate)
            End If

            Return Text

        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "CampaignStageDate" text entry.
    ''' </summary>
    Public ReadOnly Property CampaignStage_CampaignStageDate_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(CampaignStage_CampaignStageDate), Label) Then
                Label = EnsembleViewModel.GetTextString("CampaignStageDate", "Campaign Stage Date")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' Content rule in Select view hides the date when it equals the default, which covers an
    ''' unresolved stage.
    ''' </summary>
    Public ReadOnly Property CampaignStage_CampaignStageDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CampaignStage_CampaignStageDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        If CampaignStage_CampaignStageDate = Nothing Then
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
    ''' Archive flag of the linked stage; False when no stage resolves.
    ''' </summary>
    <VSEditor("tblCampaignStage", "Archive")>
    Public ReadOnly Property CampaignStage_Archive As Boolean '###MODEL-LINKED-INTERFACES
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If

            Dim Lk = CampaignStage_CampaignStageLK
            If Lk Is Nothing Then
                Return False
            Else
                Return Lk.Archive
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the shared "Archive" text entry.
    ''' </summary>
    Public ReadOnly Property CampaignStage_Archive_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc(NameOf(CampaignStage_Archive), Label) Then
                Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return Label

        End Get
    End Property

    ''' <summary>
    ''' This flag has no Content rule; both view-mode branches return True.
    ''' </summary>
    Public ReadOnly Property CampaignStage_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CampaignStage_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Content
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Design Mode "

    ''' <summary>
    ''' Designer instance: a row attached to a new empty collection, with an empty model assigned
    ''' directly to ItemModelBase.
    ''' </summary>
    Public Shared ReadOnly Property ContactActivityViewModel_DesignMode As ContactActivityViewModel
        Get
            ' Attach True adds the row to the throwaway collection's vmList, exercising the same
            ' constructor path as at run time.
            Dim vm As New ContactActivityViewModel(New ContactActivityViewModelCollection, True)
            Dim mdl As New ContactActivityModel()
            ' The model is set on the base property after construction, so the getters have a
            ' model, while in the designer they return placeholders anyway.
            vm.ItemModelBase = mdl
            Return vm
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Language text keyed by the property's own name, with an English default.
    ''' </summary>
    Public ReadOnly Property SMSText_Label As String
        Get
            Return Language.GetLanguageString(NameOf(SMSText_Label), "This is a SMS text display")
        End Get
    End Property

    'Read CCMail if necessary
    Private Async Sub ReadCCMail()

        ' Loads the stored copy-to addresses in the background. It sets the Reading flag first, so
        ' the CCMail getter does not start a second fetch while this one awaits.
        ItemModel.CCMail_Reading = True

        Dim Proxy As New ContactActivityProxy()
        ' Keyed by ContactActivity, so the record's key must already be loaded; the call is
        ' awaited without ConfigureAwait, so the rest resumes in the caller's context.
        Dim Reply = Await Proxy.GetContactActivityCCMailAsync(ContactActivity, False)
        ' On success the Read flag is set before the value is stored, and later getter calls then
        ' skip the fetch.
        If Reply.Success Then
            ItemModel.CCMail_Read = True
            Me.ItemModel.CCMail = Reply.ReplyObject

            ' The getter returned the old value, so bindings are told to re-read the field and its
            ' visibility.
            RaisePropertyChanged(NameOf(CCMail))
            RaisePropertyChanged(NameOf(CCMail_Visible))

            ' Called with an empty old value and False, unlike the True passed by user edits, and
            ' the Modified flags are not touched, so loading is not reported as an edit.
            PropertyModified(NameOf(CCMail), "", False)

        Else
            ' On failure the error is shown and the Read flag stays False, so a later read of
            ' CCMail tries again.
            BaseViewModel.DisplayErrorMessage("Get ContactActivity CCMail", Reply.ErrorContext, Nothing)
        End If
        ' Cleared on both paths so that the guard in the getter is released.
        ItemModel.CCMail_Reading = False

    End Sub

    'Read BCCMail if necessary
    Private Async Sub ReadBCCMail()

        ' Same background load as ReadCCMail for the blind-copy addresses; the Reading flag blocks
        ' duplicate fetches.
        ItemModel.BCCMail_Reading = True

        Dim Proxy As New ContactActivityProxy()
        ' Keyed by the record's ContactActivity key.
        Dim Reply = Await Proxy.GetContactActivityBCCMailAsync(ContactActivity, False)
        If Reply.Success Then
            ' Read is set before the value is stored, so later getter calls skip the fetch.
            ItemModel.BCCMail_Read = True
            Me.ItemModel.BCCMail = Reply.ReplyObject

            RaisePropertyChanged(NameOf(BCCMail))
            RaisePropertyChanged(NameOf(BCCMail_Visible))

            ' Reported with False and an empty old value, without setting the modified flags.
            PropertyModified(NameOf(BCCMail), "", False)

        Else
            BaseViewModel.DisplayErrorMessage("Get ContactActivity BCCMail", Reply.ErrorContext, Nothing)
        End If
        ' Released on success and failure alike; after a failure Read stays False, so the next get
        ' retries.
        ItemModel.BCCMail_Reading = False

    End Sub

    'Read PlainContent if necessary
    Private Async Sub ReadPlainContent()

        ' Background load of the plain body, guarded by its own Reading flag.
        ItemModel.PlainContent_Reading = True

        Dim Proxy As New ContactActivityProxy()
        ' Keyed by ContactActivity; the model field is filled only on success.
        Dim Reply = Await Proxy.GetContactActivityPlainContentAsync(ContactActivity, False)
        If Reply.Success Then
            ItemModel.PlainContent_Read = True
            Me.ItemModel.PlainContent = Reply.ReplyObject

            ' Bindings re-read the body and its visibility once the stored text is in.
            RaisePropertyChanged(NameOf(PlainContent))
            RaisePropertyChanged(NameOf(PlainContent_Visible))

            ' Reported as a load, not an edit.
            PropertyModified(NameOf(PlainContent), "", False)

        Else
            BaseViewModel.DisplayErrorMessage("Get ContactActivity PlainContent", Reply.ErrorContext, Nothing)
        End If
        ' Released on both paths; after a failure the next read of PlainContent retries.
        ItemModel.PlainContent_Reading = False

    End Sub

    'Read HTMLContent if necessary
    Private Async Sub ReadHTMLContent()

        ' Background load of the HTML body, guarded by its Reading flag.
        ItemModel.HTMLContent_Reading = True

        Dim Proxy As New ContactActivityProxy()
        ' Keyed by ContactActivity; the model field is filled only on success.
        Dim Reply = Await Proxy.GetContactActivityHTMLContentAsync(ContactActivity, False)
        If Reply.Success Then
            ItemModel.HTMLContent_Read = True
            Me.ItemModel.HTMLContent = Reply.ReplyObject

            ' The HTML body and its visibility are re-raised after loading.
            RaisePropertyChanged(NameOf(HTMLContent))
            RaisePropertyChanged(NameOf(HTMLContent_Visible))

            ' Reported as a load with False, not an edit.
            PropertyModified(NameOf(HTMLContent), "", False)

        Else
            BaseViewModel.DisplayErrorMessage("Get ContactActivity HTMLContent", Reply.ErrorContext, Nothing)
        End If
        ' Released on both paths; a failed load leaves Read False so it is tried again.
        ItemModel.HTMLContent_Reading = False

    End Sub

    'Read SubstitutionTags if necessary
    Private Async Sub ReadSubstitutionTags()

        ' Background load of the substitution tags, guarded by their Reading flag.
        ItemModel.SubstitutionTags_Reading = True

        Dim Proxy As New ContactActivityProxy()
        ' Keyed by ContactActivity; the model field is filled only on success.
        Dim Reply = Await Proxy.GetContactActivitySubstitutionTagsAsync(ContactActivity, False)
        If Reply.Success Then
            ItemModel.SubstitutionTags_Read = True
            Me.ItemModel.SubstitutionTags = Reply.ReplyObject

            ' The tags and their visibility are re-raised after loading.
            RaisePropertyChanged(NameOf(SubstitutionTags))
            RaisePropertyChanged(NameOf(SubstitutionTags_Visible))

            ' Reported as a load with False, not an edit.
            PropertyModified(NameOf(SubstitutionTags), "", False)

        Else
            BaseViewModel.DisplayErrorMessage("Get ContactActivity SubstitutionTags", Reply.ErrorContext, Nothing)
        End If
        ' Released on both paths, so a failed load can be retried by the next get.
        ItemModel.SubstitutionTags_Reading = False

    End Sub


#Region " Save, Update and Delete Commands "

    ''' <summary>
    ''' Sets the key and then runs the parameterless GetItem, so both overloads share one load path.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
        ' The key is stored on the row before loading, and the proxy call in the other overload
        ' reads it.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Loads the record by ID with the given dependant mask. A successful load replaces the model,
    ''' fills the child lists, refreshes every binding and clears Modified; a failure returns the
    ''' server's reply unchanged.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)

        ' The mask is stored on the row and passed from there to the proxy.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired reports no reload is needed, a fresh ServerReplyContext is returned
        ' and nothing is fetched.
        If Not UpdateRequired() Then Return New ServerReplyContext()

        ' Only a standalone row loads its own lookups; rows in a collection read the collection's
        ' shared lists.
        If ParentCollection Is Nothing Then
            With Me
                Dim LkLoaded = .LookupsLoaded
                ' LoadLookups has its own LookupsLoaded guard, so repeat calls do not refetch; it
                ' returns True in every case shown here.
                .LookupsLoaded = Await LoadLookups()
            End With
        End If

        ' User hook run before the fetch, after lookups are in place.
        BeforeGetItem()

        Dim Proxy As New ContactActivityProxy()
        ' Dependants selected by the mask come back with the model; LoadLinkedTables then reads
        ' the item and attachment lists from it.
        Dim Reply = Await Proxy.GetContactActivityAsync(ID, Me.IncludeDependantsMask, False) '###MODEL-LINKED-VALIDATION

        If Reply.Success Then
            ' A successful reply with no model is turned into a failure with a "not found" message
            ' naming the ID, and the current model is kept.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext($"ContactActivity with ID {ID} not found", "", "")
                Return Reply.ToServerReplyContext()
            End If

            ' Replacing the model drops any lazily loaded text of the previous record, since the
            ' Read flags belong to the model.
            ItemModel = Reply.Model

            ' Must follow the model assignment because it reads the child model lists from
            ' ItemModel.
            LoadLinkedTables()
            AfterGetItem()

            ' An empty property name refreshes every binding on the object under
            ' INotifyPropertyChanged.
            RaisePropertyChanged("")
            ' Cleared last, after the model swap and the hooks, so the freshly loaded record
            ' starts clean.
            Modified = False

        End If

        Return Reply.ToServerReplyContext()

    End Function


    ''' <summary>
    ''' Saves in four steps: local checks, the pre-update hook, the server update and the
    ''' post-update hook, stopping at the first failed reply. Only after all succeed is Modified
    ''' cleared and the sync copy sent.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        ' OKToSave runs locally and can stop the save before any server call.
        Dim Reply = OKToSave()
        If Reply.Success = False Then Return Reply

        ' A user hook can veto the save by returning a failed reply.
        Reply = Await BeforeUpdateUserCode()
        If Reply.Success = False Then Return Reply

        Dim Proxy As New ContactActivityProxy()
        ' Sends the whole model; the model's flags decide what the server applies.
        Reply = Await Proxy.UpdateContactActivityAsync(ItemModel, False)
        If Reply.Success = False Then Return Reply

        ' A failure here is returned even though the server update already succeeded.
        Reply = Await AfterUpdateUserCode()
        If Reply.Success = False Then Return Reply

        ' Cleared before the sync step, and the sync step's outcome does not affect the reply
        ' returned.
        Modified = False
        ' Reuses the proxy created for the update.
        Await UpdateLKData(Proxy)

        Return Reply

    End Function


    ''' <summary>
    ''' Sends a sync copy after a save: a full field copy for an added or modified record, a delete
    ''' by key for a deleted one, and nothing otherwise.
    ''' </summary>
    Public Async Function UpdateLKData(ContactActivityProxy As ContactActivityProxy) As Task

        ' WasAddedOrModified is tested first, so a record reporting both conditions is synced as
        ' an update.
        If ItemModel.WasAddedOrModified() Then
            ' Fields that were never loaded or edited are fetched first, so the copy holds
            ' their stored text rather than the unloaded value.
            If ItemModel.ObjectState <> ObjectStateEnum.Added Then
                ' Only stored fields are fetched: a field already read, or edited through its
                ' setter, already holds the wanted text.
                If Not ItemModel.CCMail_Read AndAlso Not ItemModel.CCMail_Modified Then
                    Dim LoadReply = Await ContactActivityProxy.GetContactActivityCCMailAsync(ContactActivity, False)
                    If LoadReply.Success Then
                        ItemModel.CCMail = LoadReply.ReplyObject
                        ItemModel.CCMail_Read = True
                    End If
                End If
                ' Same fetch-before-copy step for the blind-copy addresses.
                If Not ItemModel.BCCMail_Read AndAlso Not ItemModel.BCCMail_Modified Then
                    Dim LoadReply = Await ContactActivityProxy.GetContactActivityBCCMailAsync(ContactActivity, False)
                    If LoadReply.Success Then
                        ItemModel.BCCMail = LoadReply.ReplyObject
                        ItemModel.BCCMail_Read = True
                    End If
                End If
                ' Same step for the plain body.
                If Not ItemModel.PlainContent_Read AndAlso Not ItemModel.PlainContent_Modified Then
                    Dim LoadReply = Await ContactActivityProxy.GetContactActivityPlainContentAsync(ContactActivity, False)
                    If LoadReply.Success Then
                        ItemModel.PlainContent = LoadReply.ReplyObject
                        ItemModel.PlainContent_Read = True
                    End If
                End If
                ' Same step for the HTML body.
                If Not ItemModel.HTMLContent_Read AndAlso Not ItemModel.HTMLContent_Modified Then
                    Dim LoadReply = Await ContactActivityProxy.GetContactActivityHTMLContentAsync(ContactActivity, False)
                    If LoadReply.Success Then
                        ItemModel.HTMLContent = LoadReply.ReplyObject
                        ItemModel.HTMLContent_Read = True
                    End If
                End If
                ' Same step for the substitution tags.
                If Not ItemModel.SubstitutionTags_Read AndAlso Not ItemModel.SubstitutionTags_Modified Then
                    Dim LoadReply = Await ContactActivityProxy.GetContactActivitySubstitutionTagsAsync(ContactActivity, False)
                    If LoadReply.Success Then
                        ItemModel.SubstitutionTags = LoadReply.ReplyObject
                        ItemModel.SubstitutionTags_Read = True
                    End If
                End If
            End If
            ' The sync copy is built from the view-model properties rather than the model fields,
            ' so the getter fallbacks apply.
            Dim mdl As New syncContactActivityModel()


            ' The key ties the sync copy to this activity.
            mdl.ContactActivity = ContactActivity
            mdl.Subject = Subject
            mdl.UserID = UserID
            mdl.DateStamp = DateStamp
            mdl.ScheduledTime = ScheduledTime
            mdl.Completed = Completed
            ' The type is copied only when it is set. Once set, it cannot be cleared
            ' through its setter.
            If ContactActivityType.HasValue Then mdl.ContactActivityType = ContactActivityType.Value
            ' With its Read flag now set, reading CCMail here takes no fetch; if the fetch above
            ' failed, the getter starts the background read and the copy takes what the model
            ' holds at that moment.
            mdl.CCMail = CCMail
            mdl.BCCMail = BCCMail
            mdl.PlainContent = PlainContent
            mdl.HTMLContent = HTMLContent
            mdl.SubstitutionTags = SubstitutionTags
            mdl.FromAddress = FromAddress
            mdl.ProviderMessageID = ProviderMessageID
            ' The counter is copied as stored; nothing here increments it.
            mdl.RetryNo = RetryNo
            mdl.CampaignStage = CampaignStage
            mdl.Archive = Archive


            ' True is passed as the first argument for the update; the reply is kept in a local
            ' and not examined.
            Dim updresult = Await ContactActivityProxy.UpdateContactActivityToSyncAsync(True, mdl, False)
        ElseIf ItemModel.WasDeleted() Then
            ' A deleted record is synced by key alone; no field copy is built.
            Dim reply = Await ContactActivityProxy.DeleteContactActivityToSyncAsync(True, ContactActivity, False)
        End If


    End Function

#End Region

#Region " Menu, ToolBar and Quick ToolBar Buttons "

#Region " Lookup Lists "


    ''' <summary>
    ''' Loads the LK Lists ViewModel linked tables 
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' LookupsLoaded is set before the first await, so a second call made while this one is
        ' awaiting skips the load.
        If Not LookupsLoaded Then
            LookupsLoaded = True
            Dim Proxy As New UserProxy()
            ' ConfigureAwait(False) lets the rest of this method continue without the caller's
            ' synchronization context, so the list assignments and notifications below may run on
            ' another thread.
            Dim Reply = Await Proxy.UserLookupAsync("", False).ConfigureAwait(False)

            ' A fresh list is built each time rather than clearing the existing one.
            Dim UserList = New List(Of LKUserViewModel)
            If Reply.Success Then
                For Each LKVm In Reply.ModelList
                    Dim vm = New LKUserViewModel()
                    vm.LKUserModel = LKVm
                    UserList.Add(vm)
                Next
                ' Assigned through UserLK; with a parent collection this fills the local field
                ' while the getter keeps returning the parent's list.
                UserLK = UserList
            Else
                ' A failed lookup leaves an empty list rather than Nothing, so resolvers treat
                ' every UserID as unmatched.
                UserLK = New List(Of LKUserViewModel)
            End If

            ' Bindings on the available list and on the display name re-read after the list
            ' arrives.
            RaisePropertyChanged(NameOf(AvailableUserLK))
            ' Raised by a literal name in addition to UserID_DisplayName on the next line.
            RaisePropertyChanged("User_DisplayName")
            RaisePropertyChanged(NameOf(UserID_DisplayName))
            ' The stage lookup follows the user lookup in sequence, not in parallel.
            Dim Proxy1 As New CampaignStageProxy()
            ' Also uses ConfigureAwait(False), so this part too may run off the caller's context.
            Dim Reply1 = Await Proxy1.CampaignStageLookupAsync("", False).ConfigureAwait(False)

            Dim CampaignStageList = New List(Of LKCampaignStageViewModel)
            If Reply1.Success Then
                For Each LKVm In Reply1.ModelList
                    Dim vm = New LKCampaignStageViewModel()
                    vm.LKCampaignStageModel = LKVm
                    CampaignStageList.Add(vm)
                Next
                ' Assigned through CampaignStageLK, whose setter notifies CampaignStage on a real
                ' change.
                CampaignStageLK = CampaignStageList
            Else
                ' On failure an empty list is kept, so CampaignStage_IsChecked shows its "no
                ' stages" message.
                CampaignStageLK = New List(Of LKCampaignStageViewModel)
            End If

            ' The available list and the stage display name are re-raised once the stages are in.
            RaisePropertyChanged(NameOf(AvailableCampaignStageLK))
            RaisePropertyChanged(NameOf(CampaignStage_DisplayName))
            RaisePropertyChanged(NameOf(CampaignStage_DisplayName))
        End If

        ' True is returned whether or not either lookup succeeded, and GetItem stores it in
        ' LookupsLoaded.
        Return True

    End Function

#End Region

#End Region

End Class
